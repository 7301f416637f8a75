/*
 * Holds a user account transfer object and acts on it: it fills the account's permission flags and
 * module levels with one of two fixed profiles, and checks or changes its password. Passwords are
 * kept in a reversible encoded form built by encode, which reverses the text and shifts each
 * character code by its position plus 23; decode undoes both steps, and Chr turns each shifted
 * code back into a character. DoesPasswordMatch compares by encoding the typed text, not by
 * decoding the stored one, and ChangePassword relies on it. The permission setters and
 * ChangePassword work on the single public field, so it must be set before they are called.
 */
using System;
using System.Linq;
using System.Text;
using System.Globalization;
using System.Security;
using System.Threading;

namespace Lifespan.Business_Objects
{
    class UserAccountBusObj
    {
        /// <summary>
        /// The account every permission and password-change method reads and writes in place; it is
        /// held by reference, so changes show up in whatever else holds the same object.
        /// </summary>
        public Lifespan.Transfer_Objects.UserAccount useraccount;

        /// <summary>
        /// Leaves the account null, so both permission setters throw until the field is assigned.
        /// </summary>
        public UserAccountBusObj()
        {
        }

        public UserAccountBusObj(Lifespan.Transfer_Objects.UserAccount useraccountIn)
        {
            useraccount = useraccountIn;
        }

        /// <summary>
        /// Applies the standard profile: most boolean flags become true and every integer-valued
        /// permission and module field becomes 1. It also resets the logon and logoff times and the
        /// failed login count, which the administrator profile does not touch.
        /// </summary>
        public void SetDefaultUserPermissions()
        {
            if (useraccount == null)
            {
                throw new Exception("The current instance of the business object is null");
            }

            // Both times get the same fixed early date, so neither can be later than any real
            // session time.
            useraccount.LogonTime = new DateTime(1980, 01, 01);
            useraccount.LogoffTime = new DateTime(1980, 01, 01);

            useraccount.MainMenu1 = true;
            useraccount.MainMenu2 = true;
            useraccount.MainMenu3 = true;
            useraccount.MainMenu4 = true;
            useraccount.MainMenu5 = true;
            useraccount.MainMenu6 = true;
            useraccount.MainMenu7 = true;
            useraccount.MainMenu8 = true;
            useraccount.MainMenu9 = true;
            useraccount.MainMenu10 = true;
            useraccount.MainMenu11 = true;
            useraccount.MainMenu12 = true;
            useraccount.MainMenu13 = true;
            useraccount.MainMenu14 = true;
            useraccount.MainMenu15 = true;
            useraccount.MainMenu16 = true;

            useraccount.PropertyDetails1 = 1;
            useraccount.PropertyDetails2 = 1;
            useraccount.PropertyDetails3 = 1;
            useraccount.PropertyDetails4 = 1;
            useraccount.PropertyDetails5 = 1;
            useraccount.PropertyDetails6 = 1;
            useraccount.PropertyDetails7 = 1;
            useraccount.PropertyDetails8 = 1;
            useraccount.PropertyDetails9 = 1;
            useraccount.PropertyDetails10 = 1;
            useraccount.PropertyDetails11 = 1;
            useraccount.PropertyDetails12 = 1;
            useraccount.PropertyDetails13 = 1;

            useraccount.Analysis1 = true;
            useraccount.Analysis2 = true;
            useraccount.Analysis3 = true;
            useraccount.Analysis4 = true;

            useraccount.Reports1 = 1;
            useraccount.Reports2 = 1;
            useraccount.Reports3 = true;
            useraccount.Reports4 = true;
            useraccount.Reports5 = true;
            useraccount.Reports6 = true;

            useraccount.Budgeting1 = true;
            useraccount.Budgeting2 = true;
            useraccount.Budgeting3 = true;

            useraccount.Progress1 = true;
            useraccount.Progress2 = true;
            useraccount.Progress3 = true;
            useraccount.Progress4 = true;

            useraccount.Costs1 = true;
            useraccount.Costs2 = true;

            useraccount.Settings1 = true;
            useraccount.Settings2 = true;
            // The only flag this profile turns off; it is the one difference in permissions from
            // the administrator profile.
            useraccount.Settings3 = false;
            useraccount.Settings4 = true;
            useraccount.Settings5 = true;
            useraccount.Settings6 = true;
            useraccount.Settings7 = true;
            useraccount.Settings8 = true;
            useraccount.Settings9 = true;
            useraccount.Settings10 = true;
            useraccount.Settings11 = true;
            useraccount.Settings12 = true;
            useraccount.Settings13 = true;
            useraccount.Settings14 = true;
            useraccount.Settings15 = true;

            useraccount.Survey1 = true;
            useraccount.Survey2 = true;
            useraccount.Survey3 = true;
            useraccount.Survey4 = true;
            useraccount.Survey5 = true;
            useraccount.Survey6 = true;
            useraccount.Survey7 = true;
            useraccount.Survey8 = true;
            useraccount.Survey9 = true;
            useraccount.Survey10 = true;
            useraccount.Survey11 = true;
            useraccount.Survey12 = true;
            useraccount.Survey13 = true;
            useraccount.Survey14 = true;
            useraccount.Survey15 = true;

            useraccount.ModulesAppliances = 1;
            useraccount.ModulesAsbestos = 1;
            useraccount.ModulesAttachments = 1;
            useraccount.ModulesAttributesNotes = 1;
            useraccount.ModulesDecentHomes = 1;
            useraccount.ModulesEnergyEfficiency = 1;
            useraccount.ModulesRdSAP2009_991 = 1;
            useraccount.ModulesHHSRS = 1;
            useraccount.ModulesPhotos = 1;
            useraccount.ModulesPlannedMaintenance = 1;
            useraccount.ModulesPlans = 1;
            useraccount.ModulesPropertySummary = 1;
            useraccount.ModulesSpecialistSurveys = 1;
            useraccount.ModulesEcohomes = 1;
            useraccount.ModulesFire = 1;
            useraccount.ModulesWater = 1;
            useraccount.ModulesCyclical = 1;
            useraccount.ModulesAppraisal = 1;

            // Clearing the count here means applying the default profile also resets any lockout
            // tally kept in this field.
            useraccount.FailedLoginAttempts = 0;
        }

        /// <summary>
        /// Sets the same permission fields as the default profile, with Settings3 also true. Logon
        /// and logoff times and the failed login count are left as they were, so calling this after
        /// SetDefaultUserPermissions gives an account with every flag on and those values reset.
        /// </summary>
        public void SetAdministratorPermissions()
        {
            if (useraccount == null)
            {
                throw new Exception("The current instance of the business object is null");
            }

            useraccount.MainMenu1 = true;
            useraccount.MainMenu2 = true;
            useraccount.MainMenu3 = true;
            useraccount.MainMenu4 = true;
            useraccount.MainMenu5 = true;
            useraccount.MainMenu6 = true;
            useraccount.MainMenu7 = true;
            useraccount.MainMenu8 = true;
            useraccount.MainMenu9 = true;
            useraccount.MainMenu10 = true;
            useraccount.MainMenu11 = true;
            useraccount.MainMenu12 = true;
            useraccount.MainMenu13 = true;
            useraccount.MainMenu14 = true;
            useraccount.MainMenu15 = true;
            useraccount.MainMenu16 = true;

            useraccount.PropertyDetails1 = 1;
            useraccount.PropertyDetails2 = 1;
            useraccount.PropertyDetails3 = 1;
            useraccount.PropertyDetails4 = 1;
            useraccount.PropertyDetails5 = 1;
            useraccount.PropertyDetails6 = 1;
            useraccount.PropertyDetails7 = 1;
            useraccount.PropertyDetails8 = 1;
            useraccount.PropertyDetails9 = 1;
            useraccount.PropertyDetails10 = 1;
            useraccount.PropertyDetails11 = 1;
            useraccount.PropertyDetails12 = 1;
            useraccount.PropertyDetails13 = 1;

            useraccount.Analysis1 = true;
            useraccount.Analysis2 = true;
            useraccount.Analysis3 = true;
            useraccount.Analysis4 = true;

            useraccount.Reports1 = 1;
            useraccount.Reports2 = 1;
            useraccount.Reports3 = true;
            useraccount.Reports4 = true;
            useraccount.Reports5 = true;
            useraccount.Reports6 = true;

            useraccount.Budgeting1 = true;
            useraccount.Budgeting2 = true;
            useraccount.Budgeting3 = true;

            useraccount.Progress1 = true;
            useraccount.Progress2 = true;
            useraccount.Progress3 = true;
            useraccount.Progress4 = true;

            useraccount.Costs1 = true;
            useraccount.Costs2 = true;

            useraccount.Settings1 = true;
            useraccount.Settings2 = true;
            useraccount.Settings3 = true;
            useraccount.Settings4 = true;
            useraccount.Settings5 = true;
            useraccount.Settings6 = true;
            useraccount.Settings7 = true;
            useraccount.Settings8 = true;
            useraccount.Settings9 = true;
            useraccount.Settings10 = true;
            useraccount.Settings11 = true;
            useraccount.Settings12 = true;
            useraccount.Settings13 = true;
            useraccount.Settings14 = true;
            useraccount.Settings15 = true;

            useraccount.Survey1 = true;
            useraccount.Survey2 = true;
            useraccount.Survey3 = true;
            useraccount.Survey4 = true;
            useraccount.Survey5 = true;
            useraccount.Survey6 = true;
            useraccount.Survey7 = true;
            useraccount.Survey8 = true;
            useraccount.Survey9 = true;
            useraccount.Survey10 = true;
            useraccount.Survey11 = true;
            useraccount.Survey12 = true;
            useraccount.Survey13 = true;
            useraccount.Survey14 = true;
            useraccount.Survey15 = true;

            useraccount.ModulesAppliances = 1;
            useraccount.ModulesAsbestos = 1;
            useraccount.ModulesAttachments = 1;
            useraccount.ModulesAttributesNotes = 1;
            useraccount.ModulesDecentHomes = 1;
            useraccount.ModulesEnergyEfficiency = 1;
            useraccount.ModulesRdSAP2009_991 = 1;
            useraccount.ModulesHHSRS = 1;
            useraccount.ModulesPhotos = 1;
            useraccount.ModulesPlannedMaintenance = 1;
            useraccount.ModulesPlans = 1;
            useraccount.ModulesPropertySummary = 1;
            useraccount.ModulesSpecialistSurveys = 1;
            useraccount.ModulesEcohomes = 1;
            useraccount.ModulesFire = 1;
            useraccount.ModulesWater = 1;
            useraccount.ModulesCyclical = 1;
            useraccount.ModulesAppraisal = 1;
        }

        /// <summary>
        /// Returns false when either value is null or empty, so an account with no stored password
        /// never matches, even against an empty entry.
        /// </summary>
        public bool DoesPasswordMatch(string DatabasePassword, string PlainTextPassword)
        {
            if (string.IsNullOrEmpty(DatabasePassword) || string.IsNullOrEmpty(PlainTextPassword))
            {
                return false;
            }

            // The typed password is encoded and compared with the stored text using ordinal string
            // equality; the stored value is never decoded here.
            if (DatabasePassword != encode(PlainTextPassword))
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Changes the account's password: the current one must match the stored one and the new one
        /// must be given and typed the same twice. On success the account holds the new password
        /// encoded and null is returned; otherwise the reason, and the account is left as it was.
        /// </summary>
        public string ChangePassword(string currentPassword, string newPassword, string confirmPassword)
        {
            // Each check returns early, so the account's password is only replaced once all three
            // have passed.
            if (!DoesPasswordMatch(useraccount.Password, currentPassword))
                return "The current password is not correct.";
            if (string.IsNullOrEmpty(newPassword))
                return "Please enter the new password.";
            if (newPassword != confirmPassword)
                return "The new password and its confirmation do not match.";
            useraccount.Password = encode(newPassword);
            return null;
        }

        #region encryption & Decryption routines
        /// <summary>
        /// Builds the stored form of a password. Example: "ab" is reversed to "ba"; 'b' (98) at
        /// index 0 becomes 98+0+23 = 121 and 'a' (97) at index 1 becomes 97+1+23 = 121, so the
        /// result is "yy". A null argument fails at the Length access.
        /// </summary>
        public string encode(string password)
        {
            string p2 = "";
            // reverse the string
            for (int i = password.Length - 1; i >= 0; i--)
                p2 += password[i];
            password = "";
            // chars array
            char[] Charecters = p2.ToCharArray();
            StringBuilder sb = new StringBuilder();
            // encode the string
            for (int i = 0; i < p2.Length; i++)
            {
                // Only the first byte of each character's encoding under Encoding.Default is used
                // as its code.
                byte[] ASCII = System.Text.ASCIIEncoding.Default.GetBytes(Charecters[i].ToString());
                int old;
                old = System.Convert.ToInt32(ASCII[0].ToString());
                // The shift grows by one per position, so equal characters at different places
                // encode differently; codes pushed above 127 go through the code page branch of
                // Chr.
                int New = old + i + 23;
                sb.Append(Chr(New));
            }
            return (sb.ToString());
        }
        /// <summary>
        /// Reverses encode: each character's code is lowered by its index plus 23, and the result
        /// is prepended, which also undoes the reversal. Example: "yy" gives 121-0-23 = 98 'b',
        /// then 121-1-23 = 97 'a' placed in front, returning "ab".
        /// </summary>
        public string decode(string password)
        {
            char[] Charecters = password.ToCharArray();
            string password2 = "";
            // decode the string
            for (int i = 0; i < Charecters.Length; i++)
            {
                byte[] ASCII = System.Text.ASCIIEncoding.Default.GetBytes(Charecters[i].ToString());
                int old;
                old = System.Convert.ToInt32(ASCII[0].ToString());
                int New = old - i - 23;
                // Prepending rather than appending is what restores the original order without a
                // separate reverse step.
                password2 = Chr(New) + password2;
            }
            return (password2.ToString());
        }
        /// <summary>
        /// Maps a numeric code to a character: codes 0 to 127 are cast directly, and higher codes
        /// are treated as bytes in the current culture's ANSI code page and run through that
        /// encoding's decoder.
        /// </summary>
        internal static char Chr(int CharCode)
        {
            char Chr;

            // Anything above 0xFFFF cannot fit the two bytes handled below, so it is rejected
            // before any encoding lookup.
            if (CharCode > 0xFFFF)  // allow for utf 16 
            {
                throw new ArgumentException("Argument_RangeTwoBytes1", "CharCode");
            }
            if ((CharCode >= 0) && (CharCode <= 127))    // if it is ASCII simply cast to char
            {
                return Convert.ToChar(CharCode);
            }
            try
            {
                Encoding Encoding;
                // The result depends on the current thread's culture, so the same code can give
                // different characters on machines with different code pages.
                Encoding = System.Text.Encoding.GetEncoding(Thread.CurrentThread.CurrentCulture.TextInfo.ANSICodePage);
                // A single-byte code page can only decode values 0 to 255; codes outside that
                // range, including negatives, throw here.
                if (Encoding.GetMaxByteCount(1) == 1)
                {
                    if (CharCode < 0 || CharCode > 255)
                    {
                        throw new Exception("Could not convert");
                    }
                }
                char[] TempChar = new char[2];
                byte[] TempByte = new byte[2];
                System.Text.Decoder decoder;
                decoder = Encoding.GetDecoder();
                // Codes up to 255 are decoded as one byte; larger codes are split into a high byte
                // followed by a low byte, the layout used by double-byte code pages.
                if ((CharCode >= 0) && (CharCode <= 255))
                {
                    TempByte[0] = unchecked((byte)(CharCode&0xFF));
                    decoder.GetChars(TempByte, 0, 1, TempChar, 0);
                }
                else
                {
                    // Example: 0x8140 gives a high byte of 0x81 and a low byte of 0x40, and the
                    // two are decoded together as one character.
                    TempByte[0] = unchecked((byte)((CharCode & 0xFF00) / 0x100));  //msb
                    TempByte[1] = unchecked((byte)(CharCode & 0xFF));              //lsb
                    decoder.GetChars(TempByte, 0, 2, TempChar, 0);
                }
                Chr = TempChar[0];
            }
            catch (Exception exc)
            {
                throw exc;
            }
            return Chr;
        }
        #endregion
    }


}
