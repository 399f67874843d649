'''<summary>
'''LinkOtherSystem_LinkBuzzeBeeSetting class.
'''</summary>
Partial Public Class LinkOtherSystem_LinkBuzzeBeeSetting

    '''<summary>
    '''lblHeader control.
    '''</summary>
    Protected WithEvents lblHeader As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblShopSetting control.
    '''</summary>
    Protected WithEvents lblShopSetting As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblComputerSetting control.
    '''</summary>
    Protected WithEvents lblComputerSetting As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblPaymentSetting control.
    '''</summary>
    Protected WithEvents lblPaymentSetting As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dvUpdateText control.
    '''</summary>
    Protected WithEvents dvUpdateText As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lblDescription control.
    '''</summary>
    Protected WithEvents lblDescription As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblValue control.
    '''</summary>
    Protected WithEvents lblValue As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblURL control.
    '''</summary>
    Protected WithEvents lblURL As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtURL control.
    '''</summary>
    Protected WithEvents txtURL As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblToken control.
    '''</summary>
    Protected WithEvents lblToken As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtToken control.
    '''</summary>
    Protected WithEvents txtToken As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblBrandID control.
    '''</summary>
    Protected WithEvents lblBrandID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtBrandID control.
    '''</summary>
    Protected WithEvents txtBrandID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblMessageForVoidManual control.
    '''</summary>
    Protected WithEvents lblMessageForVoidManual As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtMessageForVoidManual control.
    '''</summary>
    Protected WithEvents txtMessageForVoidManual As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblUseSSLTLS control.
    '''</summary>
    Protected WithEvents lblUseSSLTLS As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''optUseSSL_Yes control.
    '''</summary>
    Protected WithEvents optUseSSL_Yes As Global.System.Web.UI.WebControls.RadioButton

    '''<summary>
    '''optUseSSL_No control.
    '''</summary>
    Protected WithEvents optUseSSL_No As Global.System.Web.UI.WebControls.RadioButton

    '''<summary>
    '''trUseSSL control.
    '''</summary>
    Protected WithEvents trUseSSL As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''cmdSubmit control.
    '''</summary>
    Protected WithEvents cmdSubmit As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''mainForm control.
    '''</summary>
    Protected WithEvents mainForm As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''dvErrorMsg control.
    '''</summary>
    Protected WithEvents dvErrorMsg As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''showContent control.
    '''</summary>
    Protected WithEvents showContent As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Profile property.
    '''</summary>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance property.
    '''</summary>
    Protected ReadOnly Property ApplicationInstance() As Global.ASP.GlobalParam
        Get
            Return CType(Context.ApplicationInstance, Global.ASP.GlobalParam)
        End Get
    End Property
End Class
