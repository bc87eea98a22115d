' Exposes a page setup's LeftMargin to scripts as a number that can be read or assigned. The class
' is exported through MEF as an IElementResolver, and its one action, added to _actions in
' InitializeMetadata, accepts only a previous result typed as a page setup. Execute branches on
' the accessor's isSettingValue flag. An assignment writes the script's double to the late-bound
' property and keeps the page setup as the result. A read wraps the property's current value as a
' DoubleType result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class LeftMarginResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_pagesetup_leftmargin(0)
        _actions.Add(action)
    End Sub

    Public Class action_pagesetup_leftmargin
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' DoubleType is both the type accepted on assignment and the type reported on reads.
            MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only the previous result's type id is tested, so the accessed name plays no part in
            ' matching.
            If accessor.prev.result.TypeId = ExcelPageSetupType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' COM receives the double itself, so the current culture plays no part.
                Dim val As Double = accessor.value.DoubleVal
                Dim obj As Object = accessor.prev.result.Obj
                obj.LeftMargin = val
                ' After assigning, the result remains the page-setup element rather than the
                ' number, so further access continues on the same object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                ' This late-bound read returns an Object.
                Dim prop As Object = obj.LeftMargin
                ' The raw value is handed to DoubleType.Result as an Object, with no explicit
                ' numeric conversion in this method.
                accessor.result = DoubleType.Result(prop)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "LeftMargin"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPageSetupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.leftmargin"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "leftmargin"
        End Get
    End Property
End Class
