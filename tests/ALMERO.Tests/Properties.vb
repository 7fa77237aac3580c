' The tests share one port, one registry key and the program's module state: one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
