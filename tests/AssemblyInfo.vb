' The program's options, config and appointment table are shared modules, so tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
