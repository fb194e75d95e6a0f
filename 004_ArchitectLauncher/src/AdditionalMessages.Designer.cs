namespace ArchitectLauncher {
    /// <summary>
    /// Strongly typed access to the strings in AdditionalMessages.resx.
    /// </summary>
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0")]
    internal class AdditionalMessages {
        private static global::System.Resources.ResourceManager resourceMan;
        private static global::System.Globalization.CultureInfo resourceCulture;
        internal AdditionalMessages() {
        }
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    resourceMan = new global::System.Resources.ResourceManager("ArchitectLauncher.AdditionalMessages", typeof(AdditionalMessages).Assembly);
                }
                return resourceMan;
            }
        }
        internal static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }
        internal static string BrowseLevel {
            get {
                return ResourceManager.GetString("BrowseLevel", resourceCulture);
            }
        }
        internal static string BrowseText {
            get {
                return ResourceManager.GetString("BrowseText", resourceCulture);
            }
        }
        internal static string BrowseBitmap {
            get {
                return ResourceManager.GetString("BrowseBitmap", resourceCulture);
            }
        }
        internal static string BrowseScenario {
            get {
                return ResourceManager.GetString("BrowseScenario", resourceCulture);
            }
        }
        internal static string FileIsNotUnicode {
            get {
                return ResourceManager.GetString("FileIsNotUnicode", resourceCulture);
            }
        }
        internal static string HelpLevelURL {
            get {
                return ResourceManager.GetString("HelpLevelURL", resourceCulture);
            }
        }
        internal static string HelpTextURL {
            get {
                return ResourceManager.GetString("HelpTextURL", resourceCulture);
            }
        }
        internal static string HelpBitmapURL {
            get {
                return ResourceManager.GetString("HelpBitmapURL", resourceCulture);
            }
        }
        internal static string HelpPackageURL {
            get {
                return ResourceManager.GetString("HelpPackageURL", resourceCulture);
            }
        }
        internal static string TextCheckerboard {
            get {
                return ResourceManager.GetString("TextCheckerboard", resourceCulture);
            }
        }
        internal static string TextDirectonly {
            get {
                return ResourceManager.GetString("TextDirectonly", resourceCulture);
            }
        }
        internal static string TextDraftLow {
            get {
                return ResourceManager.GetString("TextDraftLow", resourceCulture);
            }
        }
        internal static string TextDraftMedium {
            get {
                return ResourceManager.GetString("TextDraftMedium", resourceCulture);
            }
        }
        internal static string TextDraftHigh {
            get {
                return ResourceManager.GetString("TextDraftHigh", resourceCulture);
            }
        }
        internal static string TextLow {
            get {
                return ResourceManager.GetString("TextLow", resourceCulture);
            }
        }
        internal static string TextMedium {
            get {
                return ResourceManager.GetString("TextMedium", resourceCulture);
            }
        }
        internal static string TextHigh {
            get {
                return ResourceManager.GetString("TextHigh", resourceCulture);
            }
        }
        internal static string TextSuper {
            get {
                return ResourceManager.GetString("TextSuper", resourceCulture);
            }
        }
    }
}
