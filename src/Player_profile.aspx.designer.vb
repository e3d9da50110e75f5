Option Strict On
Option Explicit On

Partial Public Class Player_profile

    '''<summary>
    '''Datalist1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Datalist1 As Global.System.Web.UI.WebControls.DataList
End Class
