' WinForms under Mono and the editor's globals are used from one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
