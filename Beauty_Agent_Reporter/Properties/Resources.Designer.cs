namespace Beauty_Agent_Reporter.Properties {
    /// <summary>
    ///   ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    /// </summary>
    // このクラスは StronglyTypedResourceBuilder というクラスを ResGen
    // または Visual Studio のようなツールを使用して自動生成されました。
    // メンバーを追加または削除するには、.ResX ファイルを編集して、/str オプションと共に
    // ResGen を実行し直すか、または VS プロジェクトをビルドし直してください。
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class Resources {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        internal Resources() {
        }
        
        /// <summary>
        ///   このクラスによって使用されているキャッシュされた ResourceManager インスタンスを返します。
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Beauty_Agent_Reporter.Properties.Resources", typeof(Resources).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        /// <summary>
        ///   厳密に型指定されたこのリソース クラスを使用して、すべての検索リソースの
        ///   現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap APP_ICON_001 {
            get {
                object obj = ResourceManager.GetObject("APP_ICON_001", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap APP_ICON_002 {
            get {
                object obj = ResourceManager.GetObject("APP_ICON_002", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap APP_ICON_003 {
            get {
                object obj = ResourceManager.GetObject("APP_ICON_003", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap BTN_CANCEL {
            get {
                object obj = ResourceManager.GetObject("BTN_CANCEL", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap BTN_COPY {
            get {
                object obj = ResourceManager.GetObject("BTN_COPY", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap BTN_CPU {
            get {
                object obj = ResourceManager.GetObject("BTN_CPU", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap BTN_DOWNLOAD {
            get {
                object obj = ResourceManager.GetObject("BTN_DOWNLOAD", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap BTN_DOWNLOAD02 {
            get {
                object obj = ResourceManager.GetObject("BTN_DOWNLOAD02", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap BTN_DRAWER_OPEN {
            get {
                object obj = ResourceManager.GetObject("BTN_DRAWER_OPEN", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap BTN_FILE_PUT {
            get {
                object obj = ResourceManager.GetObject("BTN_FILE_PUT", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap BTN_GOMIBAKO {
            get {
                object obj = ResourceManager.GetObject("BTN_GOMIBAKO", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap BTN_LOGIN {
            get {
                object obj = ResourceManager.GetObject("BTN_LOGIN", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap BTN_NEW {
            get {
                object obj = ResourceManager.GetObject("BTN_NEW", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap BTN_OPEN {
            get {
                object obj = ResourceManager.GetObject("BTN_OPEN", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap BTN_PRINTER {
            get {
                object obj = ResourceManager.GetObject("BTN_PRINTER", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap BTN_RE_BOOT {
            get {
                object obj = ResourceManager.GetObject("BTN_RE_BOOT", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap BTN_SAVE {
            get {
                object obj = ResourceManager.GetObject("BTN_SAVE", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap BTN_TECHNICAL_KARTE {
            get {
                object obj = ResourceManager.GetObject("BTN_TECHNICAL_KARTE", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap BTN_UPLOAD {
            get {
                object obj = ResourceManager.GetObject("BTN_UPLOAD", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap BTN_USER_SEEK {
            get {
                object obj = ResourceManager.GetObject("BTN_USER_SEEK", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_031750_256 {
            get {
                object obj = ResourceManager.GetObject("icon_031750_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_031760_256 {
            get {
                object obj = ResourceManager.GetObject("icon_031760_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_032960_256 {
            get {
                object obj = ResourceManager.GetObject("icon_032960_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_047180_256 {
            get {
                object obj = ResourceManager.GetObject("icon_047180_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_048930_256 {
            get {
                object obj = ResourceManager.GetObject("icon_048930_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_048940_256 {
            get {
                object obj = ResourceManager.GetObject("icon_048940_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_048950_256 {
            get {
                object obj = ResourceManager.GetObject("icon_048950_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_051370_256 {
            get {
                object obj = ResourceManager.GetObject("icon_051370_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_051380_256 {
            get {
                object obj = ResourceManager.GetObject("icon_051380_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_053190_256 {
            get {
                object obj = ResourceManager.GetObject("icon_053190_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_053200_256 {
            get {
                object obj = ResourceManager.GetObject("icon_053200_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_053210_256 {
            get {
                object obj = ResourceManager.GetObject("icon_053210_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_053240_256 {
            get {
                object obj = ResourceManager.GetObject("icon_053240_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_053250_256 {
            get {
                object obj = ResourceManager.GetObject("icon_053250_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_053260_256 {
            get {
                object obj = ResourceManager.GetObject("icon_053260_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_055050_256 {
            get {
                object obj = ResourceManager.GetObject("icon_055050_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_055120_256 {
            get {
                object obj = ResourceManager.GetObject("icon_055120_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_055130_256 {
            get {
                object obj = ResourceManager.GetObject("icon_055130_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_055140_256 {
            get {
                object obj = ResourceManager.GetObject("icon_055140_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_055150_256 {
            get {
                object obj = ResourceManager.GetObject("icon_055150_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_055190_256 {
            get {
                object obj = ResourceManager.GetObject("icon_055190_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_062450_256 {
            get {
                object obj = ResourceManager.GetObject("icon_062450_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_062460_256 {
            get {
                object obj = ResourceManager.GetObject("icon_062460_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_062590_256 {
            get {
                object obj = ResourceManager.GetObject("icon_062590_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_062600_256 {
            get {
                object obj = ResourceManager.GetObject("icon_062600_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_062610_256 {
            get {
                object obj = ResourceManager.GetObject("icon_062610_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_062620_256 {
            get {
                object obj = ResourceManager.GetObject("icon_062620_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_121060_256 {
            get {
                object obj = ResourceManager.GetObject("icon_121060_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_126560_256 {
            get {
                object obj = ResourceManager.GetObject("icon_126560_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_142550_256 {
            get {
                object obj = ResourceManager.GetObject("icon_142550_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_160400_256 {
            get {
                object obj = ResourceManager.GetObject("icon_160400_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_160770_256 {
            get {
                object obj = ResourceManager.GetObject("icon_160770_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_160810_256 {
            get {
                object obj = ResourceManager.GetObject("icon_160810_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_160920_256 {
            get {
                object obj = ResourceManager.GetObject("icon_160920_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap icon_160940_256 {
            get {
                object obj = ResourceManager.GetObject("icon_160940_256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap ICON_APP_LOGO {
            get {
                object obj = ResourceManager.GetObject("ICON_APP_LOGO", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap ICON_BIRTHDAY01 {
            get {
                object obj = ResourceManager.GetObject("ICON_BIRTHDAY01", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap ICON_BROWSER {
            get {
                object obj = ResourceManager.GetObject("ICON_BROWSER", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap ICON_BROWSER_FF {
            get {
                object obj = ResourceManager.GetObject("ICON_BROWSER_FF", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap ICON_BROWSER_GC {
            get {
                object obj = ResourceManager.GetObject("ICON_BROWSER_GC", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap ICON_BROWSER_IE {
            get {
                object obj = ResourceManager.GetObject("ICON_BROWSER_IE", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap ICON_CALENDAR01 {
            get {
                object obj = ResourceManager.GetObject("ICON_CALENDAR01", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap ICON_CAMERA1 {
            get {
                object obj = ResourceManager.GetObject("ICON_CAMERA1", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap ICON_CHECKLIST {
            get {
                object obj = ResourceManager.GetObject("ICON_CHECKLIST", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap ICON_DB01 {
            get {
                object obj = ResourceManager.GetObject("ICON_DB01", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap ICON_DB02 {
            get {
                object obj = ResourceManager.GetObject("ICON_DB02", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap ICON_DB03 {
            get {
                object obj = ResourceManager.GetObject("ICON_DB03", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap ICON_FLG01 {
            get {
                object obj = ResourceManager.GetObject("ICON_FLG01", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap ICON_FLG02 {
            get {
                object obj = ResourceManager.GetObject("ICON_FLG02", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap ICON_KARTE01 {
            get {
                object obj = ResourceManager.GetObject("ICON_KARTE01", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap ICON_NEW01 {
            get {
                object obj = ResourceManager.GetObject("ICON_NEW01", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap ICON_NEW02 {
            get {
                object obj = ResourceManager.GetObject("ICON_NEW02", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap ICON_NEW03 {
            get {
                object obj = ResourceManager.GetObject("ICON_NEW03", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap ICON_PLUG01 {
            get {
                object obj = ResourceManager.GetObject("ICON_PLUG01", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap ICON_Recycle {
            get {
                object obj = ResourceManager.GetObject("ICON_Recycle", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap ICON_SHOP {
            get {
                object obj = ResourceManager.GetObject("ICON_SHOP", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap ICON_SHOP02 {
            get {
                object obj = ResourceManager.GetObject("ICON_SHOP02", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap ICON_STAFF01 {
            get {
                object obj = ResourceManager.GetObject("ICON_STAFF01", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap ICON_STAFF02 {
            get {
                object obj = ResourceManager.GetObject("ICON_STAFF02", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap ICON_STAFF03 {
            get {
                object obj = ResourceManager.GetObject("ICON_STAFF03", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap ICON_USER02 {
            get {
                object obj = ResourceManager.GetObject("ICON_USER02", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap ICON_USER03 {
            get {
                object obj = ResourceManager.GetObject("ICON_USER03", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap ICON_Wi_Fi_1 {
            get {
                object obj = ResourceManager.GetObject("ICON_Wi_Fi_1", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap ICON_Wi_Fi_2 {
            get {
                object obj = ResourceManager.GetObject("ICON_Wi_Fi_2", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap MAIN_AI_FOLLOW {
            get {
                object obj = ResourceManager.GetObject("MAIN_AI_FOLLOW", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap MAIN_BACKUP {
            get {
                object obj = ResourceManager.GetObject("MAIN_BACKUP", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap MAIN_Cache {
            get {
                object obj = ResourceManager.GetObject("MAIN_Cache", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap MAIN_CHANGE {
            get {
                object obj = ResourceManager.GetObject("MAIN_CHANGE", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap MAIN_CHECK_IN {
            get {
                object obj = ResourceManager.GetObject("MAIN_CHECK_IN", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap MAIN_CLOUD {
            get {
                object obj = ResourceManager.GetObject("MAIN_CLOUD", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap MAIN_DB {
            get {
                object obj = ResourceManager.GetObject("MAIN_DB", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap MAIN_DEVICE {
            get {
                object obj = ResourceManager.GetObject("MAIN_DEVICE", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap MAIN_DM {
            get {
                object obj = ResourceManager.GetObject("MAIN_DM", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap MAIN_END {
            get {
                object obj = ResourceManager.GetObject("MAIN_END", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap MAIN_GENKIN {
            get {
                object obj = ResourceManager.GetObject("MAIN_GENKIN", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap MAIN_KARTE {
            get {
                object obj = ResourceManager.GetObject("MAIN_KARTE", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap MAIN_KINKO {
            get {
                object obj = ResourceManager.GetObject("MAIN_KINKO", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap MAIN_LOG_OUT {
            get {
                object obj = ResourceManager.GetObject("MAIN_LOG_OUT", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap MAIN_MENU {
            get {
                object obj = ResourceManager.GetObject("MAIN_MENU", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap MAIN_REGI {
            get {
                object obj = ResourceManager.GetObject("MAIN_REGI", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap MAIN_REPORT {
            get {
                object obj = ResourceManager.GetObject("MAIN_REPORT", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap MAIN_SCHEDULE {
            get {
                object obj = ResourceManager.GetObject("MAIN_SCHEDULE", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap MAIN_SEARCH {
            get {
                object obj = ResourceManager.GetObject("MAIN_SEARCH", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap MAIN_SETTING {
            get {
                object obj = ResourceManager.GetObject("MAIN_SETTING", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap MAIN_STAFF {
            get {
                object obj = ResourceManager.GetObject("MAIN_STAFF", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap MAIN_SUPPORT {
            get {
                object obj = ResourceManager.GetObject("MAIN_SUPPORT", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap MAIN_TIME {
            get {
                object obj = ResourceManager.GetObject("MAIN_TIME", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap MAIN_WORK_TIME {
            get {
                object obj = ResourceManager.GetObject("MAIN_WORK_TIME", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap MAIN_YOYAKU {
            get {
                object obj = ResourceManager.GetObject("MAIN_YOYAKU", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap MAIN_ZAIKO {
            get {
                object obj = ResourceManager.GetObject("MAIN_ZAIKO", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap MAIN_ZAIKO_BOX {
            get {
                object obj = ResourceManager.GetObject("MAIN_ZAIKO_BOX", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap SYSTEM_Header_BackMap {
            get {
                object obj = ResourceManager.GetObject("SYSTEM_Header_BackMap", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Bitmap に型指定された image のように見つかった
        ///   ローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Bitmap SYSTEM_Main_Logo {
            get {
                object obj = ResourceManager.GetObject("SYSTEM_Main_Logo", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
    }
}
