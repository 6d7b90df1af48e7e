Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes each result list off its tab page and puts it back on the same page, as Form12 and
    ''' Form14 do with their lists. Form1_Load calls it once the lists' handles exist.
    ''' </summary>
    Public Sub REparentLV()
        Dim myparent As Object = Nothing
        For Each lv As ListView In New ListView() {ListView1, ListView3, ListView4, ListView5, ListView7, ListView9}
            myparent = lv.Parent
            lv.Parent = Nothing
            lv.Parent = myparent
        Next
    End Sub

    Public Delegate Sub VisibleElements(ByVal state As Boolean)
    ''' <summary>
    ''' Shows or hides ElementsName from any thread. A control is called on its own thread; a tool
    ''' strip item such as ToolStripButton1 is no control, so the call goes through the tool strip
    ''' that holds it.
    ''' </summary>
    Public Sub VisibleElement(ByVal state As Boolean)
        Dim owner As Object = ElementsName
        If TypeOf ElementsName Is ToolStripItem Then owner = ElementsName.Owner
        If owner IsNot Nothing AndAlso owner.InvokeRequired Then
            Dim w As New VisibleElements(AddressOf VisibleElement)
            owner.Invoke(w, state)
        Else
            ElementsName.Visible = state
        End If
    End Sub

End Class
