/*
 * Gives My.Settings-style access to the settings object through a single static Settings property.
 */
namespace Rk2getrk2linkfolder.My {
    
    [global::Microsoft.VisualBasic.HideModuleNameAttribute()]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal sealed partial class MySettingsProperty {
        [global::System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")]
        internal static global::Rk2getrk2linkfolder.My.MySettings Settings {
            get {
                // Each read returns MySettings.Default; the getter itself creates nothing.
                return global::Rk2getrk2linkfolder.My.MySettings.Default;
            }
        }
    }
}
