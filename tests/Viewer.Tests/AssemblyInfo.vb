' WinForms under Mono is used from one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
