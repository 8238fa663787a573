' Mono's Windows Forms is not thread-safe: tests that build forms or controls must not run beside
' each other, so the test classes run one after another.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
