' GALRAZO and the import tool keep their connections in shared modules, so tests run one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
