' The program's modules and default forms are shared state: tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
