Partial Public Class AddEdit_AddEditDesignation

    '''<summary>
    '''item1 control.
    '''</summary>
    Protected WithEvents item1 As Global.OboutInc.EasyMenu_Pro.MenuItem

    '''<summary>
    '''EasymenuTabStrip control.
    '''</summary>
    Protected WithEvents EasymenuTabStrip As Global.OboutInc.EasyMenu_Pro.EasyMenu

    '''<summary>
    '''lblDesignationId control.
    '''</summary>
    Protected WithEvents lblDesignationId As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtDesignation control.
    '''</summary>
    Protected WithEvents txtDesignation As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtGrade control.
    '''</summary>
    Protected WithEvents txtGrade As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtDescription control.
    '''</summary>
    Protected WithEvents txtDescription As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''ltlMessage control.
    '''</summary>
    Protected WithEvents ltlMessage As Global.System.Web.UI.WebControls.Literal

    '''<summary>
    '''btnOK control.
    '''</summary>
    Protected WithEvents btnOK As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnBack control.
    '''</summary>
    Protected WithEvents btnBack As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Profile property.
    '''</summary>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance property.
    '''</summary>
    Protected ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property
End Class
