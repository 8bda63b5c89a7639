Option Strict On
Option Explicit On


Partial Public Class MilestoneTradeFinanceView

    '''<summary>
    '''uxSystemID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents uxSystemID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''uxProduct control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents uxProduct As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''uxFromDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents uxFromDate As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''uxToDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents uxToDate As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''uxSearch control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents uxSearch As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''uxClear control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents uxClear As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''uxMilestoneTradeGrid control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents uxMilestoneTradeGrid As Global.System.Web.UI.WebControls.GridView
End Class
