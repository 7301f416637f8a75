using System;
using System.Reflection;
using Xunit.Sdk;

[assembly: LifespanTests.SettleFinalizers]

namespace LifespanTests
{
    /// <summary>
    /// After each test the objects it let go are finalized while the test thread waits. Mono's tool strip hosts
    /// (the menus' combo boxes) dispose their controls from the finalizer thread; beside the test thread's drawing
    /// that can corrupt the native heap (a crash in malloc).
    /// </summary>
    [AttributeUsage(AttributeTargets.Assembly)]
    public class SettleFinalizersAttribute : BeforeAfterTestAttribute
    {
        public override void After(MethodInfo methodUnderTest)
        {
            GC.Collect();
            GC.WaitForPendingFinalizers();
        }
    }
}
