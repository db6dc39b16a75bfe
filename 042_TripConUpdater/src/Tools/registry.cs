/*
 * Wraps Microsoft.Win32.Registry for the four hives CurrentUser, LocalMachine, ClassesRoot and
 * Users, selected through eRootKey. Every path-based method first rewrites the caller's RegPath in
 * place (it is passed by ref), then opens the subkey under the chosen hive. Readers leave their
 * ref Result untouched when the key is missing, and writers create the key when it does not exist.
 * Except for GetRegistryKey, these methods close the key in a finally block. RenameSubKey, CopyKey
 * and RecurseCopyKey take an already opened parent key, copy a subtree depth-first, and optionally
 * delete the source.
 */
#pragma warning disable 109,114,219,429,162

namespace Tools
{
internal class registry
{
    /// <summary>
    /// Only the member names are used, as switch labels; the numeric values are never read here.
    /// HKEY_CURRENT_CONFIG, HKEY_PERFORMANCE_DATA and HKEY_DYN_DATA have no switch case, so they
    /// always act like a missing key.
    /// </summary>
    internal enum eRootKey : uint
    {
        HKEY_CLASSES_ROOT = 2147483648u,
        HKEY_CURRENT_CONFIG = 2147483653u,
        HKEY_CURRENT_USER = 2147483649u,
        HKEY_LOCAL_MACHINE = 2147483650u,
        HKEY_USERS = 2147483651u,
        HKEY_PERFORMANCE_DATA = 2147483652u,
        HKEY_DYN_DATA = 2147483654u,
    }
    /// <summary>
    /// Returns an open key, or null if RegPath is null or empty, the subkey does not exist, or the
    /// root has no case. The caller owns the returned key and must close it, because nothing here
    /// disposes it.
    /// </summary>
    internal static Microsoft.Win32.RegistryKey GetRegistryKey(eRootKey RootKey, ref string RegPath, bool writable)
    {
        Microsoft.Win32.RegistryKey result;
        {
            if (string.IsNullOrEmpty(RegPath))
            {
                result = null;
                return result;
            }
            Microsoft.Win32.RegistryKey _key;
            {
                _key = null;
                // Each "/" becomes two backslash characters, and a leading pair is cut to one. For
                // example, "/Soft/App" becomes two backslashes plus "Soft", two backslashes,
                // "App", and then a single leading backslash remains. The caller's variable keeps
                // this rewritten path.
                RegPath = RegPath.Replace("/", "\\\\");
                if (RegPath.StartsWith("\\\\"))
                {
                    RegPath = RegPath.Substring(1);
                }
                // Roots without a case fall through with _key still null, so the method returns
                // null rather than throwing.
                switch (RootKey)
                {
                    case eRootKey.HKEY_CURRENT_USER:
                        {
                            _key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RegPath, writable);
                            break;
                        }

                    case eRootKey.HKEY_LOCAL_MACHINE:
                        {
                            _key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(RegPath, writable);
                            break;
                        }

                    case eRootKey.HKEY_CLASSES_ROOT:
                        {
                            _key = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(RegPath, writable);
                            break;
                        }

                    case eRootKey.HKEY_USERS:
                        {
                            _key = Microsoft.Win32.Registry.Users.OpenSubKey(RegPath, writable);
                            break;
                        }
                }
            }
            result = _key;
            return result;
        }
    }

    /// <summary>
    /// Reads a string value into Result. On an empty path, a missing key, an unhandled root or a
    /// missing value, Result keeps whatever the caller put in it, because that value is passed as
    /// the GetValue default.
    /// </summary>
    internal static void GetRegistryValue(eRootKey RootKey, ref string RegPath, string Name, ref string Result)
    {
        {
            if (string.IsNullOrEmpty(RegPath))
            {
                return;
            }
            Microsoft.Win32.RegistryKey _key = null;
            try
            {
                _key = null;
                RegPath = RegPath.Replace("/", "\\\\");
                if (RegPath.StartsWith("\\\\"))
                {
                    RegPath = RegPath.Substring(1);
                }
                switch (RootKey)
                {
                    case eRootKey.HKEY_CURRENT_USER:
                        {
                            _key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RegPath);
                            break;
                        }

                    case eRootKey.HKEY_LOCAL_MACHINE:
                        {
                            _key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(RegPath);
                            break;
                        }

                    case eRootKey.HKEY_CLASSES_ROOT:
                        {
                            _key = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(RegPath);
                            break;
                        }

                    case eRootKey.HKEY_USERS:
                        {
                            _key = Microsoft.Win32.Registry.Users.OpenSubKey(RegPath);
                            break;
                        }
                }
                if (!(_key is null))
                {
                    // The cast throws InvalidCastException if the stored value is not a string,
                    // for example a DWORD. The finally block still closes the key before the
                    // exception leaves.
                    Result = (string)_key.GetValue(Name, Result);
                }
            }
            finally
            {
                // Runs on both success and exception, so the handle is released even when the cast
                // above fails.
                if (!(_key is null))
                {
                    _key.Close();
                }
            }
        }
    }

    /// <summary>
    /// Same flow as the string reader, but for integers. Result's incoming value is the fallback
    /// used when the key or the value is absent.
    /// </summary>
    internal static void GetRegistryValue(eRootKey RootKey, ref string RegPath, string Name, ref int Result)
    {
        {
            if (string.IsNullOrEmpty(RegPath))
            {
                return;
            }
            Microsoft.Win32.RegistryKey _key = null;
            try
            {
                _key = null;
                RegPath = RegPath.Replace("/", "\\\\");
                if (RegPath.StartsWith("\\\\"))
                {
                    RegPath = RegPath.Substring(1);
                }
                switch (RootKey)
                {
                    case eRootKey.HKEY_CURRENT_USER:
                        {
                            _key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RegPath);
                            break;
                        }

                    case eRootKey.HKEY_LOCAL_MACHINE:
                        {
                            _key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(RegPath);
                            break;
                        }

                    case eRootKey.HKEY_CLASSES_ROOT:
                        {
                            _key = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(RegPath);
                            break;
                        }

                    case eRootKey.HKEY_USERS:
                        {
                            _key = Microsoft.Win32.Registry.Users.OpenSubKey(RegPath);
                            break;
                        }
                }
                if (!(_key is null))
                {
                    // Unboxing works only if the stored data is a boxed int, as REG_DWORD values
                    // are. Any other kind, such as a QWORD read as long, throws here.
                    Result = (int)_key.GetValue(Name, Result);
                }
            }
            finally
            {
                if (!(_key is null))
                {
                    _key.Close();
                }
            }
        }
    }

    /// <summary>
    /// Reads a multi-string value. The incoming array, which may be null, is returned unchanged
    /// when nothing is found.
    /// </summary>
    internal static void GetRegistryValue(eRootKey RootKey, ref string RegPath, string Name, ref string[] Result)
    {
        {
            if (string.IsNullOrEmpty(RegPath))
            {
                return;
            }
            Microsoft.Win32.RegistryKey _key = null;
            try
            {
                _key = null;
                RegPath = RegPath.Replace("/", "\\\\");
                if (RegPath.StartsWith("\\\\"))
                {
                    RegPath = RegPath.Substring(1);
                }
                switch (RootKey)
                {
                    case eRootKey.HKEY_CURRENT_USER:
                        {
                            _key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RegPath);
                            break;
                        }

                    case eRootKey.HKEY_LOCAL_MACHINE:
                        {
                            _key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(RegPath);
                            break;
                        }

                    case eRootKey.HKEY_CLASSES_ROOT:
                        {
                            _key = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(RegPath);
                            break;
                        }

                    case eRootKey.HKEY_USERS:
                        {
                            _key = Microsoft.Win32.Registry.Users.OpenSubKey(RegPath);
                            break;
                        }
                }
                if (!(_key is null))
                {
                    // A plain REG_SZ value is not a string[], so this cast throws for it.
                    Result = (string[])_key.GetValue(Name, Result);
                }
            }
            finally
            {
                if (!(_key is null))
                {
                    _key.Close();
                }
            }
        }
    }

    /// <summary>
    /// Opens the key writable, or creates it when it is absent, then writes Value under Name.
    /// Returns true once SetValue completes. It returns false for an empty path or an unhandled
    /// root, and it propagates exceptions such as access denial after closing the key.
    /// </summary>
    internal static bool SetRegistryValue(eRootKey RootKey, ref string RegPath, string Name, object Value)
    {
        bool result = false;
        {
            if (string.IsNullOrEmpty(RegPath))
            {
                return false;
            }
            Microsoft.Win32.RegistryKey _key = null;
            try
            {
                RegPath = RegPath.Replace("/", "\\\\");
                if (RegPath.StartsWith("\\\\"))
                {
                    RegPath = RegPath.Substring(1);
                }
                switch (RootKey)
                {
                    case eRootKey.HKEY_CURRENT_USER:
                        {
                            // CreateSubKey is used only as the fallback, so an existing key is
                            // reused rather than recreated. CreateSubKey also builds any missing
                            // parent keys along the path.
                            _key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RegPath, true);
                            if (_key is null)
                            {
                                _key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(RegPath);
                            }
                            break;
                        }

                    case eRootKey.HKEY_LOCAL_MACHINE:
                        {
                            _key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(RegPath, true);
                            if (_key is null)
                            {
                                _key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(RegPath);
                            }
                            break;
                        }

                    case eRootKey.HKEY_CLASSES_ROOT:
                        {
                            _key = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(RegPath, true);
                            if (_key is null)
                            {
                                _key = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey(RegPath);
                            }
                            break;
                        }

                    case eRootKey.HKEY_USERS:
                        {
                            _key = Microsoft.Win32.Registry.Users.OpenSubKey(RegPath, true);
                            if (_key is null)
                            {
                                _key = Microsoft.Win32.Registry.Users.CreateSubKey(RegPath);
                            }
                            break;
                        }
                }
                if (!(_key is null))
                {
                    // The value kind is chosen from the runtime type: int gives DWord, long gives
                    // QWord, string gives String, and string[] gives MultiString. Any other type,
                    // or null, stays Unknown, which leaves the choice of kind to SetValue.
                    Microsoft.Win32.RegistryValueKind _type = Microsoft.Win32.RegistryValueKind.Unknown;
                    if (Value is int)
                    {
                        _type = Microsoft.Win32.RegistryValueKind.DWord;
                    }
                    if (Value is long)
                    {
                        _type = Microsoft.Win32.RegistryValueKind.QWord;
                    }
                    if (Value is string)
                    {
                        _type = Microsoft.Win32.RegistryValueKind.String;
                    }
                    // Through C# overload resolution, a string[] argument binds to the string[]
                    // overload below. This branch is reached only when an array is passed as an
                    // object.
                    if (Value is string[] _)
                    {
                        _type = Microsoft.Win32.RegistryValueKind.MultiString;
                    }
                    _key.SetValue(Name, Value, _type);
                    result = true;
                }
            }
            finally
            {
                if (!(_key is null))
                {
                    _key.Close();
                }
            }
        }

        return result;
    }

    /// <summary>
    /// Same open-or-create flow as the object overload, but it always writes a MultiString.
    /// </summary>
    internal static bool SetRegistryValue(eRootKey RootKey, ref string RegPath, string Name, string[] Value)
    {
        bool result = false;
        {
            if (string.IsNullOrEmpty(RegPath))
            {
                return false;
            }
            Microsoft.Win32.RegistryKey _key = null;
            try
            {
                RegPath = RegPath.Replace("/", "\\\\");
                if (RegPath.StartsWith("\\\\"))
                {
                    RegPath = RegPath.Substring(1);
                }
                switch (RootKey)
                {
                    case eRootKey.HKEY_CURRENT_USER:
                        {
                            _key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RegPath, true);
                            if (_key is null)
                            {
                                _key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(RegPath);
                            }
                            break;
                        }

                    case eRootKey.HKEY_LOCAL_MACHINE:
                        {
                            _key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(RegPath, true);
                            if (_key is null)
                            {
                                _key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(RegPath);
                            }
                            break;
                        }

                    case eRootKey.HKEY_CLASSES_ROOT:
                        {
                            _key = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(RegPath, true);
                            if (_key is null)
                            {
                                _key = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey(RegPath);
                            }
                            break;
                        }

                    case eRootKey.HKEY_USERS:
                        {
                            _key = Microsoft.Win32.Registry.Users.OpenSubKey(RegPath, true);
                            if (_key is null)
                            {
                                _key = Microsoft.Win32.Registry.Users.CreateSubKey(RegPath);
                            }
                            break;
                        }
                }
                if (!(_key is null))
                {
                    _key.SetValue(Name, Value, Microsoft.Win32.RegistryValueKind.MultiString);
                    result = true;
                }
            }
            finally
            {
                if (!(_key is null))
                {
                    _key.Close();
                }
            }
        }

        return result;
    }

    /// <summary>
    /// Builds a renamed copy and then removes the original. The parent must be writable. If the
    /// copy throws, the delete never runs, so the source survives. The method returns true whenever
    /// no exception escapes.
    /// </summary>
    internal static bool RenameSubKey(Microsoft.Win32.RegistryKey parentKey, string subKeyName, string newSubKeyName)
    {
        // The copy has to finish before DeleteSubKeyTree, because the delete removes the source
        // together with all its descendants.
        CopyKey(parentKey, subKeyName, newSubKeyName);
        // Delete the key with the old name
        parentKey.DeleteSubKeyTree(subKeyName);
        return true;
    }

    /// <summary>
    /// Requires keyNameToCopy to exist under parentKey, since a missing source makes OpenSubKey
    /// return null and that null is passed straight into the recursion. If newKeyName already
    /// exists, CreateSubKey opens it, and the copied values are merged into it.
    /// </summary>
    internal static bool CopyKey(Microsoft.Win32.RegistryKey parentKey, string keyNameToCopy, string newKeyName)
    {
        // Create a new key with the new name
        Microsoft.Win32.RegistryKey destinationKey = parentKey.CreateSubKey(newKeyName);
        
        // Copy values and subkeys recursively
        RecurseCopyKey(parentKey.OpenSubKey(keyNameToCopy), destinationKey);
        
        return true;
    }

    /// <summary>
    /// Walks the tree depth-first: it copies all of a key's values first, then recurses into each
    /// child. Destination values with the same name are overwritten, while extra ones already there
    /// are kept.
    /// </summary>
    private static void RecurseCopyKey(Microsoft.Win32.RegistryKey sourceKey, Microsoft.Win32.RegistryKey destinationKey)
    {
        // Copy values
        foreach (string valueName in sourceKey.GetValueNames())
        {
            // DoNotExpandEnvironmentNames keeps ExpandString data in its raw %VAR% form, so the
            // copy stores the original text rather than the text expanded on this machine.
            object value = sourceKey.GetValue(valueName, null, Microsoft.Win32.RegistryValueOptions.DoNotExpandEnvironmentNames);
            // Reading the kind separately preserves the source type, for example ExpandString or
            // Binary, instead of letting SetValue infer it from the .NET value.
            Microsoft.Win32.RegistryValueKind valueKind = sourceKey.GetValueKind(valueName);
            destinationKey.SetValue(valueName, value, valueKind);
        }
        
        // Copy subkeys
        foreach (string subKeyName in sourceKey.GetSubKeyNames())
        {
            // Source children are opened read-only, which is enough for copying. CreateSubKey on
            // the destination opens a child that already exists instead of failing.
            Microsoft.Win32.RegistryKey sourceSubKey = sourceKey.OpenSubKey(subKeyName);
            Microsoft.Win32.RegistryKey destinationSubKey = destinationKey.CreateSubKey(subKeyName);
            RecurseCopyKey(sourceSubKey, destinationSubKey);
        }
    }
}
}
