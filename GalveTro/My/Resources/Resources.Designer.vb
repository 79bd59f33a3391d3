Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("GalveTro.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property _256Blue() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("_256Blue", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property activity() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("activity", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property alert38() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("alert38", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property alertmedium() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("alertmedium", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property allowBtn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("allowBtn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property allowRegButtn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("allowRegButtn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property backBtn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("backBtn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property blanksettingscol() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("blanksettingscol", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property blanksettingscolDown() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("blanksettingscolDown", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property blanksettingscolDownSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("blanksettingscolDownSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property blanksettingscolMouOvr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("blanksettingscolMouOvr", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property blanksettingscolMouOvrSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("blanksettingscolMouOvrSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property blankSettingsColUp() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("blankSettingsColUp", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property blankSettingsColUpSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("blankSettingsColUpSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property blockregbuttn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("blockregbuttn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property BPS128x128() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("BPS128x128", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property BPS16x16() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("BPS16x16", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property BPS256x256() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("BPS256x256", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property BPS32x32() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("BPS32x32", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property BPS64x64() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("BPS64x64", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property BuyNowbtn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BuyNowbtn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CancelReg() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CancelReg", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property changeSettings() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("changeSettings", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property check38() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("check38", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property checkbig() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("checkbig", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property checkSmall() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("checkSmall", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property closefinalclick() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("closefinalclick", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property closeMouOvr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("closeMouOvr", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property closenormal() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("closenormal", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CompleteScan() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CompleteScan", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ContactSupportBtn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ContactSupportBtn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property createaccount1button() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("createaccount1button", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property createaccount2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("createaccount2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property DETECTED() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DETECTED", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property DETECTEDon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DETECTEDon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property DETECTEDON1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DETECTEDON1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property DETECTEDON1SP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DETECTEDON1SP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property DETECTEDonSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DETECTEDonSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property DETECTEDSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DETECTEDSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Disabled() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Disabled", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property DragDrop1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DragDrop1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property DragDrop1s() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DragDrop1s", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Enabled() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Enabled", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property finishBtn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("finishBtn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property finishReg() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("finishReg", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FirstRunPopUp() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FirstRunPopUp", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property fixnowgeneralbutton() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fixnowgeneralbutton", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FixNowPage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FixNowPage", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property HelpMouOvr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HelpMouOvr", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property HelpMouOvrSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HelpMouOvrSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property HelpNormalSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HelpNormalSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property HelpOff() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HelpOff", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property HelpOn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HelpOn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property HelpOnSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HelpOnSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property helpSupport() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("helpSupport", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property high_5_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("high_5_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property high_6_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("high_6_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property historyMouOvr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("historyMouOvr", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property historyMouOvrSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("historyMouOvrSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property historyoFF() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("historyoFF", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property historyoFFSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("historyoFFSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property historyON() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("historyON", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property historyONSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("historyONSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property HistoryPage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HistoryPage", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property historysMouOvr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("historysMouOvr", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property historysOFF() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("historysOFF", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property historysON() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("historysON", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property HomeSkin() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HomeSkin", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property hsFaded() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("hsFaded", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property i_small() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("i_small", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property info38() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("info38", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property insertSerialBtn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("insertSerialBtn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property LaterBtn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LaterBtn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property low_1_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("low_1_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property low_2_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("low_2_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property med_3_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("med_3_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property med_4_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("med_4_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property minfinalclick() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("minfinalclick", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property minMouOvr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("minMouOvr", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property minNormal() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("minNormal", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property nextBtn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nextBtn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property NoBtn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NoBtn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property notificationDWN() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("notificationDWN", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property notificationDWNSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("notificationDWNSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property notificationMouOvr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("notificationMouOvr", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property notificationUP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("notificationUP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property notificationUPSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("notificationUPSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property OffSwitch() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OffSwitch", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property OkRegBttn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OkRegBttn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property OnSwitch() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OnSwitch", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property pauseReg() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pauseReg", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property performing_cleanup() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("performing_cleanup", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property pop_up1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pop_up1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property pop_up11() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pop_up11", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PopUpLong() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PopUpLong", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PopUpLong1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PopUpLong1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PopUpLong1B() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PopUpLong1B", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PopUpLong3B() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PopUpLong3B", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PopUpMed() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PopUpMed", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PopUpSmall() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PopUpSmall", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PopUpSmall1B() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PopUpSmall1B", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PopUpSmall2B() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PopUpSmall2B", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PopUpSmallBR() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PopUpSmallBR", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PopUpSmallBY() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PopUpSmallBY", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property protectionDWN() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("protectionDWN", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property protectionDWNSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("protectionDWNSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property protectionMouOvr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("protectionMouOvr", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property protectionUP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("protectionUP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property protectionUPSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("protectionUPSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property purchaseSubsBtn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("purchaseSubsBtn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property QUARANTINED() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("QUARANTINED", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property QUARANTINEDOFFSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("QUARANTINEDOFFSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property QUARANTINEDon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("QUARANTINEDon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property QUARANTINEDON1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("QUARANTINEDON1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property QUARANTINEDON1SP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("QUARANTINEDON1SP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property QUARANTINEDSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("QUARANTINEDSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property quickScan() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("quickScan", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property red_X_38() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("red_X_38", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property red_X_big() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("red_X_big", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property red_x_small() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("red_x_small", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property RenewSubsBtn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RenewSubsBtn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property RestartBtn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RestartBtn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property resumeReg() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("resumeReg", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property rulesetMouOvr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("rulesetMouOvr", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property rulesetOFF() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("rulesetOFF", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property rulesetOFFs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("rulesetOFFs", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property rulesetON() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("rulesetON", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property rulesetONs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("rulesetONs", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property safe() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("safe", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property scanMouOvr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("scanMouOvr", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property scanMouOvrSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("scanMouOvrSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property scanningDWN() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("scanningDWN", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property scanningDWNSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("scanningDWNSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property scanningMouOvr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("scanningMouOvr", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property scanningUP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("scanningUP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property scanningUPSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("scanningUPSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property scanOFF() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("scanOFF", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property scanOFFSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("scanOFFSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property scanON() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("scanON", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property scanONSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("scanONSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ScanPage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ScanPage", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ScanRunningPage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ScanRunningPage", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ScheduledScanning() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ScheduledScanning", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property settingsMouOvr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("settingsMouOvr", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property settingsMouOvrSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("settingsMouOvrSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property settingsOff() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("settingsOff", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property settingsOffSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("settingsOffSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property settingsON() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("settingsON", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property settingsONSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("settingsONSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property severe_7_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("severe_7_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property smallFoundBug() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("smallFoundBug", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property statusClick() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("statusClick", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property statusMouOvr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("statusMouOvr", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property statusMouOvrSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("statusMouOvrSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property statusOFF() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("statusOFF", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property statusOFFSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("statusOFFSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property statusON() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("statusON", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property statusONSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("statusONSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property statusPage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("statusPage", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property suspicious() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("suspicious", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property SuspiciousBlocked() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("SuspiciousBlocked", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property Update1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Update1", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property Update2() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Update2", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property Update3() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Update3", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property Update4() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Update4", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property updateDWN() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("updateDWN", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property updateDWNSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("updateDWNSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property updateMouOvr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("updateMouOvr", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property updateMouOvrSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("updateMouOvrSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property updateNormalSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("updateNormalSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property updateOff() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("updateOff", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property updateOn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("updateOn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property updateOnSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("updateOnSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property updatePage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("updatePage", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property UpdateSettingsBtn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UpdateSettingsBtn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property updatesMouOvr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("updatesMouOvr", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property updateUP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("updateUP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property updateUPSP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("updateUPSP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property VirusBloked() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("VirusBloked", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property watchVideoBtn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("watchVideoBtn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property watchVideoButton() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("watchVideoButton", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property x_smallregularbutton() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("x_smallregularbutton", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property yesBtn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yesBtn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
