' Stand-in for ASP.NET 4.5's HtmlInputGenericControl, which Mono's System.Web lacks: the control of an
' <input runat="server"> of the HTML5 types the pages use (date, number), taught to Mono's page parser at start.
<Assembly: PreApplicationStartMethod(GetType(UI.HtmlControls.HtmlInputGenericControl), "Register")>

Namespace Global.System.Web.UI.HtmlControls
    Public Class HtmlInputGenericControl
        Inherits HtmlInputText

        Public Shared Sub Register()
            Dim inputTypes As Collections.Hashtable = GetType(RootBuilder).GetField("htmlInputControls", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing)
            inputTypes("date") = GetType(HtmlInputGenericControl)
            inputTypes("number") = GetType(HtmlInputGenericControl)
        End Sub
    End Class
End Namespace
