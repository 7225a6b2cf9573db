namespace Folder_Locker.Properties {
    
    internal sealed partial class Settings {
        
        /// <summary>
        /// Mono saves a setting that still holds its default as an empty value, so the first Save of the password
        /// would blank the encryption key; each setting given its value anew before a Save saves that value.
        /// </summary>
        public Settings() {
            this.SettingsSaving += (sender, e) => {
                foreach (global::System.Configuration.SettingsPropertyValue value in this.PropertyValues)
                    value.PropertyValue = value.PropertyValue;
            };
        }
    }
}
