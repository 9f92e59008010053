namespace My
{
[System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "9.0.0.0")]
[System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
internal sealed class MySettings : System.Configuration.ApplicationSettingsBase
{
    private static MySettings defaultInstance = ((MySettings)(System.Configuration.ApplicationSettingsBase.Synchronized(new MySettings())));
	
	[System.Diagnostics.DebuggerNonUserCodeAttribute()]
    public MySettings()
    {
    }
	
    public static MySettings Default
    {
        get
        {
            return defaultInstance;
        }
    }
}
}
