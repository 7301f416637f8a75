/*
 * Holds one user account as a flat record of public fields: numbered bool and short values grouped
 * by prefix, an int Code, name and password strings, network login details, nullable logon and
 * logoff times, and a failed-login counter. The copy constructor copies all 158 fields one by one,
 * and Clone builds its copy through that constructor. Equals compares the same 158 fields and
 * returns false at the first difference. GetHashCode uses only Code and UserName, which Equals
 * also compares, so equal accounts always hash alike. A field added to the class must be added to
 * both the copy constructor and Equals, or copies and comparisons will silently ignore it.
 */
using System;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// Implements ICloneable by way of the copy constructor and overrides Equals and GetHashCode,
    /// so two instances are equal when their field values match, not only when they are the same
    /// object. All fields are public and mutable, and no member checks or limits their values.
    /// </summary>
    public class UserAccount : ICloneable
    {
        /// <summary>
        /// The numbered fields from here on are plain stored values, and this class gives them no
        /// meaning beyond copying and comparing them. They are declared in text order, so
        /// Internet10 comes before Internet2. No member depends on declaration order because every
        /// copy and comparison names its field directly.
        /// </summary>
        public bool Analysis1;
        public bool Analysis2;
        public bool Analysis3;
        public bool Analysis4;
        public bool Appointments1;
        public bool Appointments2;
        public bool Appointments3;
        public bool Appointments4;
        public bool Budgeting1;
        public bool Budgeting2;
        public bool Budgeting3;
        public bool Cloning1;
        public bool Cloning2;
        public bool Cloning3;
        public bool Cloning4;
        /// <summary>
        /// An int, and together with UserName it is the only input to GetHashCode, so changing it
        /// changes the hash.
        /// </summary>
        public int Code;
        public bool Communications1;
        public bool Communications2;
        public bool Communications3;
        public bool Communications4;
        public bool Communications5;
        public bool Communications6;
        public bool Communications7;
        public bool Communications8;
        public bool Communications9;
        public bool Costs1;
        public bool Costs2;
        /// <summary>
        /// A short, not a bool like most flags near it, so it holds a number that defaults to 0.
        /// </summary>
        public short DefaultMenu;
        /// <summary>
        /// The Energy group mixes types: Energy1–4 and Energy6 are short, while Energy5, 7, 8 and 9
        /// are bool. The compiler will reject code that treats them as the same type.
        /// </summary>
        public short Energy1;
        public short Energy2;
        public short Energy3;
        public short Energy4;
        public bool Energy5;
        public short Energy6;
        public bool Energy7;
        public bool Energy8;
        public bool Energy9;
        public bool Internet1;
        public bool Internet10;
        public bool Internet11;
        public bool Internet12;
        public bool Internet2;
        public bool Internet3;
        public bool Internet4;
        public bool Internet5;
        public bool Internet6;
        public bool Internet7;
        public bool Internet8;
        public bool Internet9;
        public bool MainMenu1;
        public bool MainMenu10;
        public bool MainMenu11;
        public bool MainMenu12;
        public bool MainMenu13;
        public bool MainMenu14;
        public bool MainMenu15;
        public bool MainMenu16;
        public bool MainMenu2;
        public bool MainMenu3;
        public bool MainMenu4;
        public bool MainMenu5;
        public bool MainMenu6;
        public bool MainMenu7;
        public bool MainMenu8;
        public bool MainMenu9;
        /// <summary>
        /// Stored as given, and included in Equals. Two accounts that differ only in Password are
        /// therefore unequal.
        /// </summary>
        public string Password;
        public bool Progress1;
        public bool Progress2;
        /// <summary>
        /// PropertyDetails1–13 are all short and default to 0. Numbers 6–13 are declared further
        /// down the class.
        /// </summary>
        public short PropertyDetails1;
        public short PropertyDetails2;
        public short PropertyDetails3;
        public short PropertyDetails4;
        public short PropertyDetails5;
        /// <summary>
        /// Reports1 and Reports2 are short, while Reports3–6 are bool.
        /// </summary>
        public short Reports1;
        public short Reports2;
        public bool Reports3;
        public bool Reports4;
        public bool Reports5;
        public bool Reports6;
        public bool Settings1;
        public bool Settings10;
        public bool Settings11;
        public bool Settings12;
        public bool Settings13;
        public bool Settings2;
        public bool Settings3;
        public bool Settings4;
        public bool Settings5;
        public bool Settings6;
        public bool Settings7;
        public bool Settings8;
        public bool Settings9;
        public short SpecialistSurveys1;
        public bool Survey1;
        public bool Survey10;
        public bool Survey11;
        public bool Survey12;
        public bool Survey13;
        public bool Survey14;
        public bool Survey15;
        public bool Survey2;
        public bool Survey3;
        public bool Survey4;
        public bool Survey5;
        public bool Survey6;
        public bool Survey7;
        public bool Survey8;
        public bool Survey9;
        public bool Tools1;
        public bool Tools2;
        public bool Tools3;
        public bool Tools4;
        public bool Tools5;
        public bool Tools6;
        /// <summary>
        /// Compared by ordinal, case-sensitive string equality in Equals, so "Admin" and "admin"
        /// are different accounts. It also feeds GetHashCode. Changing it, or Code, while the
        /// instance is a key in a hashed collection leaves the instance stored under its old hash.
        /// </summary>
        public string UserName;
        public bool Validation1;
        public bool Validation2;
        public bool Validation3;
        public bool Validation4;
        public bool Settings14;
        public bool Settings15;
        public bool Communications10;
        public bool Progress3;
        /// <summary>
        /// Independent of Locked. No member of this class sets one from the other.
        /// </summary>
        public bool Active;

        /// <summary>
        /// A separate bool from Active, so all four true/false combinations can be stored.
        /// </summary>
        public bool Locked;

        //Network Login Details
        public string NetworkComputerName;
        /// <summary>
        /// NetworkComputerName and NetworkUserName are plain strings, null on a new instance and
        /// compared by value in Equals.
        /// </summary>
        public string NetworkUserName;
        /// <summary>
        /// Nullable, so null can stand for no time recorded. In Equals two nulls match, but a null
        /// never matches a set time.
        /// </summary>
        public DateTime? LogonTime;
        public DateTime? LogoffTime;
        /// <summary>
        /// Free-text string, null by default, copied and compared like the other strings.
        /// </summary>
        public string Message;
        
        public bool Progress4;
        public short PropertyDetails6;
        public short PropertyDetails7;
        public short PropertyDetails8;
        public short PropertyDetails9;
        public short PropertyDetails10;
        /// <summary>
        /// The Modules fields are all short and default to 0. ModulesRdSAP2009_991 keeps that exact
        /// name everywhere it is used.
        /// </summary>
        public short ModulesAsbestos;
        public short ModulesAttachments;
        public short ModulesAttributesNotes;
        public short ModulesDecentHomes;
        public short ModulesEnergyEfficiency;
        public short ModulesRdSAP2009_991;

        public short ModulesHHSRS;
        public short ModulesPhotos;
        public short ModulesPlannedMaintenance;
        public short ModulesPropertySummary;
        public short ModulesSpecialistSurveys;
        public short ModulesAppliances;
        public short ModulesPlans;
        public short ModulesEcohomes;
        public short ModulesFire;
        public short ModulesWater;
        public short ModulesCyclical;
        public short PropertyDetails11;
        public short PropertyDetails12;
        public short PropertyDetails13;
        /// <summary>
        /// A short, so it holds at most 32767. Unchecked arithmetic past that limit wraps to a
        /// negative number.
        /// </summary>
        public short FailedLoginAttempts;
        public short ModulesAppraisal;

        /// <summary>
        /// Leaves every field at its default: bools false, numbers 0, strings and the nullable
        /// times null.
        /// </summary>
        public UserAccount()
        {

        }

        /// <summary>
        /// Field-by-field copy of o. Every field is either a value type or an immutable string, so
        /// the new instance shares no mutable state with o, and later changes to either object do
        /// not affect the other. A null o throws NullReferenceException at the first field read.
        /// </summary>
        public UserAccount(UserAccount o)
        {
            Analysis1 = o.Analysis1;
            Analysis2 = o.Analysis2;
            Analysis3 = o.Analysis3;
            Analysis4 = o.Analysis4;
            Appointments1 = o.Appointments1;
            Appointments2 = o.Appointments2;
            Appointments3 = o.Appointments3;
            Appointments4 = o.Appointments4;
            Budgeting1 = o.Budgeting1;
            Budgeting2 = o.Budgeting2;
            Budgeting3 = o.Budgeting3;
            Cloning1 = o.Cloning1;
            Cloning2 = o.Cloning2;
            Cloning3 = o.Cloning3;
            Cloning4 = o.Cloning4;
            Code = o.Code;
            Communications1 = o.Communications1;
            Communications2 = o.Communications2;
            Communications3 = o.Communications3;
            Communications4 = o.Communications4;
            Communications5 = o.Communications5;
            Communications6 = o.Communications6;
            Communications7 = o.Communications7;
            Communications8 = o.Communications8;
            Communications9 = o.Communications9;
            Costs1 = o.Costs1;
            Costs2 = o.Costs2;
            DefaultMenu = o.DefaultMenu;
            Energy1 = o.Energy1;
            Energy2 = o.Energy2;
            Energy3 = o.Energy3;
            Energy4 = o.Energy4;
            Energy5 = o.Energy5;
            Energy6 = o.Energy6;
            Energy7 = o.Energy7;
            Energy8 = o.Energy8;
            Energy9 = o.Energy9;
            Internet1 = o.Internet1;
            Internet10 = o.Internet10;
            Internet11 = o.Internet11;
            Internet12 = o.Internet12;
            Internet2 = o.Internet2;
            Internet3 = o.Internet3;
            Internet4 = o.Internet4;
            Internet5 = o.Internet5;
            Internet6 = o.Internet6;
            Internet7 = o.Internet7;
            Internet8 = o.Internet8;
            Internet9 = o.Internet9;
            MainMenu1 = o.MainMenu1;
            MainMenu10 = o.MainMenu10;
            MainMenu11 = o.MainMenu11;
            MainMenu12 = o.MainMenu12;
            MainMenu13 = o.MainMenu13;
            MainMenu14 = o.MainMenu14;
            MainMenu15 = o.MainMenu15;
            MainMenu16 = o.MainMenu16;
            MainMenu2 = o.MainMenu2;
            MainMenu3 = o.MainMenu3;
            MainMenu4 = o.MainMenu4;
            MainMenu5 = o.MainMenu5;
            MainMenu6 = o.MainMenu6;
            MainMenu7 = o.MainMenu7;
            MainMenu8 = o.MainMenu8;
            MainMenu9 = o.MainMenu9;
            // Only the string reference is copied. That is enough because a string cannot be
            // changed in place, so reassigning Password on either object leaves the other alone.
            Password = o.Password;
            Progress1 = o.Progress1;
            Progress2 = o.Progress2;
            PropertyDetails1 = o.PropertyDetails1;
            PropertyDetails2 = o.PropertyDetails2;
            PropertyDetails3 = o.PropertyDetails3;
            PropertyDetails4 = o.PropertyDetails4;
            PropertyDetails5 = o.PropertyDetails5;
            Reports1 = o.Reports1;
            Reports2 = o.Reports2;
            Reports3 = o.Reports3;
            Reports4 = o.Reports4;
            Reports5 = o.Reports5;
            Reports6 = o.Reports6;
            Settings1 = o.Settings1;
            Settings10 = o.Settings10;
            Settings11 = o.Settings11;
            Settings12 = o.Settings12;
            Settings13 = o.Settings13;
            Settings2 = o.Settings2;
            Settings3 = o.Settings3;
            Settings4 = o.Settings4;
            Settings5 = o.Settings5;
            Settings6 = o.Settings6;
            Settings7 = o.Settings7;
            Settings8 = o.Settings8;
            Settings9 = o.Settings9;
            SpecialistSurveys1 = o.SpecialistSurveys1;
            Survey1 = o.Survey1;
            Survey10 = o.Survey10;
            Survey11 = o.Survey11;
            Survey12 = o.Survey12;
            Survey13 = o.Survey13;
            Survey14 = o.Survey14;
            Survey15 = o.Survey15;
            Survey2 = o.Survey2;
            Survey3 = o.Survey3;
            Survey4 = o.Survey4;
            Survey5 = o.Survey5;
            Survey6 = o.Survey6;
            Survey7 = o.Survey7;
            Survey8 = o.Survey8;
            Survey9 = o.Survey9;
            Tools1 = o.Tools1;
            Tools2 = o.Tools2;
            Tools3 = o.Tools3;
            Tools4 = o.Tools4;
            Tools5 = o.Tools5;
            Tools6 = o.Tools6;
            UserName = o.UserName;
            Validation1 = o.Validation1;
            Validation2 = o.Validation2;
            Validation3 = o.Validation3;
            Validation4 = o.Validation4;
            Settings14 = o.Settings14;
            Settings15 = o.Settings15;
            Communications10 = o.Communications10;
            Progress3 = o.Progress3;
            Active = o.Active;
            Locked = o.Locked;
            NetworkComputerName = o.NetworkComputerName;
            NetworkUserName = o.NetworkUserName;
            // DateTime? is a value type, so the value, or the null, is copied directly.
            LogonTime = o.LogonTime;
            LogoffTime = o.LogoffTime;
            Message = o.Message;
            Progress4 = o.Progress4;
            PropertyDetails6 = o.PropertyDetails6;
            PropertyDetails7 = o.PropertyDetails7;
            PropertyDetails8 = o.PropertyDetails8;
            PropertyDetails9 = o.PropertyDetails9;
            PropertyDetails10 = o.PropertyDetails10;
            ModulesAsbestos = o.ModulesAsbestos;
            ModulesAttachments = o.ModulesAttachments;
            ModulesAttributesNotes = o.ModulesAttributesNotes;
            ModulesDecentHomes = o.ModulesDecentHomes;
            ModulesEnergyEfficiency = o.ModulesEnergyEfficiency;
            ModulesRdSAP2009_991 = o.ModulesRdSAP2009_991;
            ModulesHHSRS = o.ModulesHHSRS;
            ModulesPhotos = o.ModulesPhotos;
            // ModulesPlans is assigned in a different position than its declaration. Assignments
            // go by name, so the order of these lines has no effect.
            ModulesPlans = o.ModulesPlans;
            ModulesPlannedMaintenance = o.ModulesPlannedMaintenance;
            ModulesPropertySummary = o.ModulesPropertySummary;
            ModulesAppliances = o.ModulesAppliances;
            ModulesSpecialistSurveys = o.ModulesSpecialistSurveys;
            ModulesEcohomes = o.ModulesEcohomes;
            ModulesFire = o.ModulesFire;
            ModulesWater = o.ModulesWater;
            ModulesCyclical = o.ModulesCyclical;
            PropertyDetails11 = o.PropertyDetails11;
            PropertyDetails12 = o.PropertyDetails12;
            PropertyDetails13 = o.PropertyDetails13;
            FailedLoginAttempts = o.FailedLoginAttempts;
            ModulesAppraisal = o.ModulesAppraisal;
        }

        /// <summary>
        /// Returns the copy typed as object, as ICloneable requires, so callers cast back to
        /// UserAccount. Because the copy goes through the copy constructor, the result Equals this
        /// instance until either one is changed.
        /// </summary>
        public object Clone()
        {
            UserAccount userAccount = new UserAccount(this);
            return userAccount;
        }

        /// <summary>
        /// Compares two accounts field by field and returns false at the first mismatch. The order
        /// of the checks affects only speed, not the result.
        /// </summary>
        public override bool Equals(object obj)
        {
            // Unlike the usual Equals contract, a null argument throws NullReferenceException with
            // this message rather than returning false. Callers must make sure the argument is not
            // null before calling.
            if (obj == null)
            {
                throw new NullReferenceException("Object to be compared cannot be null");
            }
            UserAccount u;

            // A direct cast throws InvalidCastException for any type that is not UserAccount or
            // derived from it. The catch turns that into false, so comparing with, say, a string
            // returns false.
            try
            {
                u = (UserAccount)obj;
            }
            catch
            {
                return false;
            }

            // Each check returns false as soon as one field differs. For example, if only
            // Analysis4 differs, the checks stop at this point and the later fields are not read.
            if (this.Analysis1 != u.Analysis1) { return false; }
            if (this.Analysis2 != u.Analysis2) { return false; }
            if (this.Analysis3 != u.Analysis3) { return false; }
            if (this.Analysis4 != u.Analysis4) { return false; }
            if (this.Appointments1 != u.Appointments1) { return false; }
            if (this.Appointments2 != u.Appointments2) { return false; }
            if (this.Appointments3 != u.Appointments3) { return false; }
            if (this.Appointments4 != u.Appointments4) { return false; }
            if (this.Budgeting1 != u.Budgeting1) { return false; }
            if (this.Budgeting2 != u.Budgeting2) { return false; }
            if (this.Budgeting3 != u.Budgeting3) { return false; }
            if (this.Cloning1 != u.Cloning1) { return false; }
            if (this.Cloning2 != u.Cloning2) { return false; }
            if (this.Cloning3 != u.Cloning3) { return false; }
            if (this.Cloning4 != u.Cloning4) { return false; }
            // Code is compared first among the numeric fields of the account's identity, which
            // matters because GetHashCode is built from it.
            if (this.Code != u.Code) { return false; }
            if (this.Communications1 != u.Communications1) { return false; }
            if (this.Communications2 != u.Communications2) { return false; }
            if (this.Communications3 != u.Communications3) { return false; }
            if (this.Communications4 != u.Communications4) { return false; }
            if (this.Communications5 != u.Communications5) { return false; }
            if (this.Communications6 != u.Communications6) { return false; }
            if (this.Communications7 != u.Communications7) { return false; }
            if (this.Communications8 != u.Communications8) { return false; }
            if (this.Communications9 != u.Communications9) { return false; }
            if (this.Costs1 != u.Costs1) { return false; }
            if (this.Costs2 != u.Costs2) { return false; }
            if (this.DefaultMenu != u.DefaultMenu) { return false; }
            if (this.Energy1 != u.Energy1) { return false; }
            if (this.Energy2 != u.Energy2) { return false; }
            if (this.Energy3 != u.Energy3) { return false; }
            if (this.Energy4 != u.Energy4) { return false; }
            if (this.Energy5 != u.Energy5) { return false; }
            if (this.Energy6 != u.Energy6) { return false; }
            if (this.Energy7 != u.Energy7) { return false; }
            if (this.Energy8 != u.Energy8) { return false; }
            if (this.Energy9 != u.Energy9) { return false; }
            if (this.Internet1 != u.Internet1) { return false; }
            if (this.Internet10 != u.Internet10) { return false; }
            if (this.Internet11 != u.Internet11) { return false; }
            if (this.Internet12 != u.Internet12) { return false; }
            if (this.Internet2 != u.Internet2) { return false; }
            if (this.Internet3 != u.Internet3) { return false; }
            if (this.Internet4 != u.Internet4) { return false; }
            if (this.Internet5 != u.Internet5) { return false; }
            if (this.Internet6 != u.Internet6) { return false; }
            if (this.Internet7 != u.Internet7) { return false; }
            if (this.Internet8 != u.Internet8) { return false; }
            if (this.Internet9 != u.Internet9) { return false; }
            if (this.MainMenu1 != u.MainMenu1) { return false; }
            if (this.MainMenu10 != u.MainMenu10) { return false; }
            if (this.MainMenu11 != u.MainMenu11) { return false; }
            if (this.MainMenu12 != u.MainMenu12) { return false; }
            if (this.MainMenu13 != u.MainMenu13) { return false; }
            if (this.MainMenu14 != u.MainMenu14) { return false; }
            if (this.MainMenu15 != u.MainMenu15) { return false; }
            if (this.MainMenu16 != u.MainMenu16) { return false; }
            if (this.MainMenu2 != u.MainMenu2) { return false; }
            if (this.MainMenu3 != u.MainMenu3) { return false; }
            if (this.MainMenu4 != u.MainMenu4) { return false; }
            if (this.MainMenu5 != u.MainMenu5) { return false; }
            if (this.MainMenu6 != u.MainMenu6) { return false; }
            if (this.MainMenu7 != u.MainMenu7) { return false; }
            if (this.MainMenu8 != u.MainMenu8) { return false; }
            if (this.MainMenu9 != u.MainMenu9) { return false; }
            // With both operands typed string, != uses string value equality, which is ordinal and
            // case-sensitive. Null matches only null.
            if (this.Password != u.Password) { return false; }
            if (this.Progress1 != u.Progress1) { return false; }
            if (this.Progress2 != u.Progress2) { return false; }
            if (this.PropertyDetails1 != u.PropertyDetails1) { return false; }
            if (this.PropertyDetails2 != u.PropertyDetails2) { return false; }
            if (this.PropertyDetails3 != u.PropertyDetails3) { return false; }
            if (this.PropertyDetails4 != u.PropertyDetails4) { return false; }
            if (this.PropertyDetails5 != u.PropertyDetails5) { return false; }
            if (this.Reports1 != u.Reports1) { return false; }
            if (this.Reports2 != u.Reports2) { return false; }
            if (this.Reports3 != u.Reports3) { return false; }
            if (this.Reports4 != u.Reports4) { return false; }
            if (this.Reports5 != u.Reports5) { return false; }
            if (this.Reports6 != u.Reports6) { return false; }
            if (this.Settings1 != u.Settings1) { return false; }
            if (this.Settings10 != u.Settings10) { return false; }
            if (this.Settings11 != u.Settings11) { return false; }
            if (this.Settings12 != u.Settings12) { return false; }
            if (this.Settings13 != u.Settings13) { return false; }
            if (this.Settings2 != u.Settings2) { return false; }
            if (this.Settings3 != u.Settings3) { return false; }
            if (this.Settings4 != u.Settings4) { return false; }
            if (this.Settings5 != u.Settings5) { return false; }
            if (this.Settings6 != u.Settings6) { return false; }
            if (this.Settings7 != u.Settings7) { return false; }
            if (this.Settings8 != u.Settings8) { return false; }
            if (this.Settings9 != u.Settings9) { return false; }
            if (this.SpecialistSurveys1 != u.SpecialistSurveys1) { return false; }
            if (this.Survey1 != u.Survey1) { return false; }
            if (this.Survey10 != u.Survey10) { return false; }
            if (this.Survey11 != u.Survey11) { return false; }
            if (this.Survey12 != u.Survey12) { return false; }
            if (this.Survey13 != u.Survey13) { return false; }
            if (this.Survey14 != u.Survey14) { return false; }
            if (this.Survey15 != u.Survey15) { return false; }
            if (this.Survey2 != u.Survey2) { return false; }
            if (this.Survey3 != u.Survey3) { return false; }
            if (this.Survey4 != u.Survey4) { return false; }
            if (this.Survey5 != u.Survey5) { return false; }
            if (this.Survey6 != u.Survey6) { return false; }
            if (this.Survey7 != u.Survey7) { return false; }
            if (this.Survey8 != u.Survey8) { return false; }
            if (this.Survey9 != u.Survey9) { return false; }
            if (this.Tools1 != u.Tools1) { return false; }
            if (this.Tools2 != u.Tools2) { return false; }
            if (this.Tools3 != u.Tools3) { return false; }
            if (this.Tools4 != u.Tools4) { return false; }
            if (this.Tools5 != u.Tools5) { return false; }
            if (this.Tools6 != u.Tools6) { return false; }
            if (this.UserName != u.UserName) { return false; }
            if (this.Validation1 != u.Validation1) { return false; }
            if (this.Validation2 != u.Validation2) { return false; }
            if (this.Validation3 != u.Validation3) { return false; }
            if (this.Validation4 != u.Validation4) { return false; }
            if (this.Settings14 != u.Settings14) { return false; }
            if (this.Settings15 != u.Settings15) { return false; }
            if (this.Communications10 != u.Communications10) { return false; }
            if (this.Progress3 != u.Progress3) { return false; }
            if (this.Active != u.Active) { return false; }
            if (this.Locked != u.Locked) { return false; }
            if (this.NetworkComputerName != u.NetworkComputerName) { return false; }
            if (this.NetworkUserName != u.NetworkUserName) { return false; }
            // Lifted comparison on DateTime?: two nulls are equal, null and a value are unequal,
            // and two values are equal when their ticks match. DateTime equality ignores Kind, so
            // a UTC time and a local time with the same ticks count as equal.
            if (this.LogonTime != u.LogonTime) { return false; }
            if (this.LogoffTime != u.LogoffTime) { return false; }
            if (this.Message != u.Message) { return false; }
            if (this.Progress4 != u.Progress4) { return false; }
            if (this.PropertyDetails6 != u.PropertyDetails6) { return false; }
            if (this.PropertyDetails7 != u.PropertyDetails7) { return false; }
            if (this.PropertyDetails8 != u.PropertyDetails8) { return false; }
            if (this.PropertyDetails9 != u.PropertyDetails9) { return false; }
            if (this.PropertyDetails10 != u.PropertyDetails10) { return false; }
            if (this.ModulesAsbestos != u.ModulesAsbestos) { return false; }
            if (this.ModulesAttachments != u.ModulesAttachments) { return false; }
            if (this.ModulesAttributesNotes != u.ModulesAttributesNotes) { return false; }
            if (this.ModulesDecentHomes != u.ModulesDecentHomes) { return false; }
            if (this.ModulesEnergyEfficiency != u.ModulesEnergyEfficiency) { return false; }
            if (this.ModulesRdSAP2009_991 != u.ModulesRdSAP2009_991) { return false; }
            if (this.ModulesHHSRS != u.ModulesHHSRS) { return false; }
            if (this.ModulesPhotos != u.ModulesPhotos) { return false; }
            if (this.ModulesPlans != u.ModulesPlans) { return false; }
            if (this.ModulesPlannedMaintenance != u.ModulesPlannedMaintenance) { return false; }
            if (this.ModulesPropertySummary != u.ModulesPropertySummary) { return false; }
            if (this.ModulesAppliances != u.ModulesAppliances) { return false; }
            if (this.ModulesSpecialistSurveys != u.ModulesSpecialistSurveys) { return false; }
            if (this.ModulesEcohomes != u.ModulesEcohomes) { return false; }
            if (this.ModulesFire != u.ModulesFire) { return false; }
            if (this.ModulesWater != u.ModulesWater) { return false; }
            if (this.ModulesCyclical != u.ModulesCyclical) { return false; }
            if (this.PropertyDetails11 != u.PropertyDetails11) { return false; }
            if (this.PropertyDetails12 != u.PropertyDetails12) { return false; }
            if (this.PropertyDetails13 != u.PropertyDetails13) { return false; }
            if (this.FailedLoginAttempts != u.FailedLoginAttempts) { return false; }
            if (this.ModulesAppraisal != u.ModulesAppraisal) { return false; }

            // Reached only when all 158 compared fields match.
            return true;
        }

        /// <summary>
        /// Built only from fields that Equals also compares, so any two accounts that Equals calls
        /// equal get the same hash. Accounts with the same Code and UserName but different flags
        /// share a hash while Equals still tells them apart. String hash codes are not guaranteed
        /// to stay the same across runs, so this value should not be stored.
        /// </summary>
        public override int GetHashCode()
        {
            // XORs Code with the hash of UserName, using 0 when UserName is null. For example,
            // Code 5 with a null UserName hashes to 5 ^ 0 = 5.
            return Code ^ (UserName == null ? 0 : UserName.GetHashCode());
        }

    }

}
