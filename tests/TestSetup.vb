' Forms are created on one thread at a time: Mono's WinForms driver is not shared safely between threads.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
