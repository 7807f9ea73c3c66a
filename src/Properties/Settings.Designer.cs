namespace RCP.Properties {
    
    
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.10.0.0")]
    internal sealed partial class Settings : global::System.Configuration.ApplicationSettingsBase {
        
        private static Settings defaultInstance = ((Settings)(global::System.Configuration.ApplicationSettingsBase.Synchronized(new Settings())));
        
        public static Settings Default {
            get {
                return defaultInstance;
            }
        }
        
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("4294967295")]
        public uint workersdatagridcolumns {
            get {
                return ((uint)(this["workersdatagridcolumns"]));
            }
            set {
                this["workersdatagridcolumns"] = value;
            }
        }
        
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("4294967295")]
        public uint tokensdatagridcolumns {
            get {
                return ((uint)(this["tokensdatagridcolumns"]));
            }
            set {
                this["tokensdatagridcolumns"] = value;
            }
        }
        
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("4294967295")]
        public uint workerseventsdatagridcolumns {
            get {
                return ((uint)(this["workerseventsdatagridcolumns"]));
            }
            set {
                this["workerseventsdatagridcolumns"] = value;
            }
        }
        
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("4294967295")]
        public uint eventsdatagridcolumns {
            get {
                return ((uint)(this["eventsdatagridcolumns"]));
            }
            set {
                this["eventsdatagridcolumns"] = value;
            }
        }
        
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("4294967295")]
        public uint calendardatagridcolumns {
            get {
                return ((uint)(this["calendardatagridcolumns"]));
            }
            set {
                this["calendardatagridcolumns"] = value;
            }
        }
        
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("4294967295")]
        public uint workersreportsdatagridcolumns {
            get {
                return ((uint)(this["workersreportsdatagridcolumns"]));
            }
            set {
                this["workersreportsdatagridcolumns"] = value;
            }
        }
        
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("4294967295")]
        public uint reportsdatagridcolumns {
            get {
                return ((uint)(this["reportsdatagridcolumns"]));
            }
            set {
                this["reportsdatagridcolumns"] = value;
            }
        }
        
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("True")]
        public bool firsttime {
            get {
                return ((bool)(this["firsttime"]));
            }
            set {
                this["firsttime"] = value;
            }
        }
        
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("False")]
        public bool king {
            get {
                return ((bool)(this["king"]));
            }
            set {
                this["king"] = value;
            }
        }
        
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("True")]
        public bool lookupdates {
            get {
                return ((bool)(this["lookupdates"]));
            }
            set {
                this["lookupdates"] = value;
            }
        }
        
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("False")]
        public bool showdeleted {
            get {
                return ((bool)(this["showdeleted"]));
            }
            set {
                this["showdeleted"] = value;
            }
        }
        
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("False")]
        public bool spy {
            get {
                return ((bool)(this["spy"]));
            }
            set {
                this["spy"] = value;
            }
        }
        
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("True")]
        public bool tutorial0 {
            get {
                return ((bool)(this["tutorial0"]));
            }
            set {
                this["tutorial0"] = value;
            }
        }
        
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("True")]
        public bool tutorial1 {
            get {
                return ((bool)(this["tutorial1"]));
            }
            set {
                this["tutorial1"] = value;
            }
        }
        
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("True")]
        public bool tutorial2 {
            get {
                return ((bool)(this["tutorial2"]));
            }
            set {
                this["tutorial2"] = value;
            }
        }
        
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("True")]
        public bool tutorial3 {
            get {
                return ((bool)(this["tutorial3"]));
            }
            set {
                this["tutorial3"] = value;
            }
        }
        
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("True")]
        public bool tutorial4 {
            get {
                return ((bool)(this["tutorial4"]));
            }
            set {
                this["tutorial4"] = value;
            }
        }
        
        [global::System.Configuration.ApplicationScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("supportrcp@mail.example")]
        public string smtplogin {
            get {
                return ((string)(this["smtplogin"]));
            }
        }
        
        [global::System.Configuration.ApplicationScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("<SMTP_PASSWORD>")]
        public string smtppassword {
            get {
                return ((string)(this["smtppassword"]));
            }
        }
    }
}
