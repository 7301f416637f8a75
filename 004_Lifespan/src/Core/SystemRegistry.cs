using System;
using Microsoft.Win32;

namespace Lifespan.Core
{
	/// <summary>
	/// Keeps per-user settings as string values under one registry key in HKEY_CURRENT_USER.
	/// </summary>
	class SystemRegistry
	{
		public SystemRegistry()
		{
		}
		
		#region Configuration Class Library
        /// <summary>
        /// Writes the information to the current user application data registry in the software section.
        /// </summary>
        /// <param name="key">The setting you wish to write.</param>
        /// <param name="value">Its value.</param>
        public void WriteConfiguration(string Key, string Value)
        {
            WriteRegistry(Registry.CurrentUser, @"Software\AldaVia", Key, Value);
        }

        /// <summary>
        /// Returns the value of a setting in the main application software section of the current user registry.
        /// </summary>
        /// <param name="key">The key of the value you want to read.</param>
        /// <returns></returns>
        public string ReadConfiguration(string Key)
        {
            string val = ReadRegistry(Registry.CurrentUser, @"Software\AldaVia", Key);
            // A missing key or value reads as an empty string, never null.
            if(val==null)return "";else return val.ToString();
        }
        
        // <summary>
        /// Writes a Value into a Key inside a SubKey inside a Parent Key in the registry.
        /// </summary>
        /// <param name="parentKey">The current users application data.</param>
        /// <param name="subKey">The sub section directory of the current users application data registry</param>
        /// <param name="valueName">The key you wish to write</param>
        /// <param name="value">The value</param>
        private void WriteRegistry(RegistryKey parentKey, string subKey, string valueName, object value)
        {
            try
            {
                // Opened writable; CreateSubKey is used only when the key is absent, and that call
                // opens it writable too.
                RegistryKey key = parentKey.OpenSubKey(subKey, true);
                if (key == null)
                    key = parentKey.CreateSubKey(subKey);

                key.SetValue(valueName, value);
            }
            catch (Exception e)
            {
                // The original exception is not kept as the inner exception; only its message is
                // added to the text.
                throw new Exception("Error occurs in WriteRegistry" + e.Message);
            }
        }
        /// <summary>
        /// Reads a value from a Key inside a SubKey within the registry.
        /// </summary>
        /// <param name="parentKey">The current users application data.</param>
        /// <param name="subKey">The sub section directory of the current users application data registry</param>
        /// <param name="valueName">The key whose value you want to read.</param>
        private string ReadRegistry(RegistryKey parentKey, string subKey, string valueName)
        {
            try
            {
                // Opens for writing even though this only reads, so a key the user may read but
                // not write raises an error here.
                RegistryKey key = parentKey.OpenSubKey(subKey, true);

                if (key == null)
                    return null;

                object val = key.GetValue(valueName); 

                if (val == null) 
                    return null;

                // Non-string values such as DWORDs come back as their ToString text.
                return val.ToString();
            }
            catch (Exception e)
            {
                throw new Exception("Error occurs in ReadRegistry" + e.Message);
            }
        }
        #endregion

	}//End of class
}
