' The dialogs run on the test's thread with one Windows Forms message loop: tests take turns.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
