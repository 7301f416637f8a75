using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Reflection.Emit;
using System.Runtime.Serialization;
using HarmonyLib;
using Lifespan.Business_Objects;
using Lifespan.Core;

namespace LifespanTests
{
    /// <summary>
    /// Begins a job behind the Aspose licence check, which stays in force in the program: the
    /// licence issue's two ways, for code that reaches the check inside a handler or a long method.
    /// </summary>
    static class BehindTheLicence
    {
        static object[] handed;

        static void Hand(object[] __args) { handed = (object[])__args.Clone(); }

        /// <summary>
        /// Runs a handler as the program does, up to the AsposeCellsWrapper constructor that refuses the
        /// licence; returns that wrapper as the constructor would have made it from what the handler
        /// handed it (made without the constructor, its file not opened after the export).
        /// </summary>
        public static AsposeCellsWrapper Wrapper(Action handler, string file)
        {
            var harmony = new Harmony("LifespanTests.Wrapper");
            harmony.Patch(typeof(AsposeCellsWrapper).GetConstructors().Single(c => c.GetParameters().Length == 7),
                prefix: new HarmonyMethod(typeof(BehindTheLicence).GetMethod(nameof(Hand), BindingFlags.NonPublic | BindingFlags.Static)));
            handed = null;
            try { handler(); }
            finally { harmony.UnpatchAll("LifespanTests.Wrapper"); }
            return Made((string)handed[0], (string)handed[1], (bool)handed[2], (Aspose.Cells.SaveFormat)handed[4], (bool)handed[5], (DataDictionary.LifespanDataSets)handed[6], file);
        }

        static AsposeCellsWrapper Made(string sql, string title, bool headerAndFooter, Aspose.Cells.SaveFormat format, bool humanNames, DataDictionary.LifespanDataSets module, string file)
        {
            var wrapper = Unlicensed();
            var flags = BindingFlags.NonPublic | BindingFlags.Instance;
            typeof(AsposeCellsWrapper).GetField("Sql", flags).SetValue(wrapper, sql);
            typeof(AsposeCellsWrapper).GetField("ReportTitle", flags).SetValue(wrapper, title);
            typeof(AsposeCellsWrapper).GetField("ShowsHeaderAndFooter", flags).SetValue(wrapper, headerAndFooter);
            typeof(AsposeCellsWrapper).GetField("format", flags).SetValue(wrapper, format);
            wrapper.UseHumanFieldNames = humanNames;
            wrapper.SurveyModule = module;
            wrapper.CustomReportName = file;
            return wrapper;
        }

        /// <summary>A wrapper made without its constructor, its field initializer's thread (the one that shows its message) set as the constructor would.</summary>
        static AsposeCellsWrapper Unlicensed()
        {
            var wrapper = (AsposeCellsWrapper)FormatterServices.GetUninitializedObject(typeof(AsposeCellsWrapper));
            typeof(AsposeCellsWrapper).GetField("Creator", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(wrapper, System.Threading.SynchronizationContext.Current);
            return wrapper;
        }

        /// <summary>
        /// Runs a job whose methods make their wrapper and set the licence part-way: in those methods
        /// the wrapper is made without its constructor and each begins after its SetLicense line;
        /// the methods are put back when the job ends.
        /// </summary>
        public static void Run(Action job, params MethodBase[] methods)
        {
            var harmony = new Harmony("LifespanTests.Run");
            var transpiler = new HarmonyMethod(typeof(BehindTheLicence).GetMethod(nameof(AfterTheLicenceLine), BindingFlags.NonPublic | BindingFlags.Static));
            foreach (MethodBase method in methods) harmony.Patch(method, transpiler: transpiler);
            try { job(); }
            finally { harmony.UnpatchAll("LifespanTests.Run"); }
        }

        /// <summary>
        /// Utilities.GetManifestResource as the program's methods call it: it reads the calling assembly's resources,
        /// and a begun method runs as a dynamic method outside the program's assembly.
        /// </summary>
        static System.IO.Stream Resource(string name)
        {
            Assembly program = typeof(Utilities).Assembly;
            return program.GetManifestResourceStream(program.GetManifestResourceNames().Last(n => n.EndsWith(name)));
        }

        static IEnumerable<CodeInstruction> AfterTheLicenceLine(IEnumerable<CodeInstruction> instructions)
        {
            foreach (CodeInstruction code in instructions)
            {
                if (code.opcode == OpCodes.Newobj && code.operand is ConstructorInfo made && made.DeclaringType == typeof(AsposeCellsWrapper) && made.GetParameters().Length == 0)
                    yield return new CodeInstruction(OpCodes.Call, typeof(BehindTheLicence).GetMethod(nameof(Unlicensed), BindingFlags.NonPublic | BindingFlags.Static)).MoveLabelsFrom(code);
                else if (code.opcode == OpCodes.Call && code.operand is MethodInfo read && read.Name == "get_AsposeLicense")
                    yield return new CodeInstruction(OpCodes.Ldnull).MoveLabelsFrom(code);  // the licence the SetLicense line reads, left out with it
                else if (code.opcode == OpCodes.Call && code.operand is MethodInfo found && found.Name == nameof(Utilities.GetManifestResource))
                    yield return new CodeInstruction(OpCodes.Call, typeof(BehindTheLicence).GetMethod(nameof(Resource), BindingFlags.NonPublic | BindingFlags.Static)).MoveLabelsFrom(code);
                else if ((code.opcode == OpCodes.Callvirt || code.opcode == OpCodes.Call) && code.operand is MethodInfo called && called.Name == "SetLicense")
                {
                    var dropped = new CodeInstruction(OpCodes.Pop).MoveLabelsFrom(code);
                    yield return dropped;
                    for (int i = 0; i < called.GetParameters().Length; i++) yield return new CodeInstruction(OpCodes.Pop);
                }
                else yield return code;
            }
        }
    }
}
