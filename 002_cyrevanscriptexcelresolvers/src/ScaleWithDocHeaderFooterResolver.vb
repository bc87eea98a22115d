' Maps the ScaleWithDocHeaderFooter property of an Excel page setup into the script engine as a
' Boolean that scripts can read and write. One action is registered. Its CanHandle accepts only a
' previous result whose type id is the page-setup type. Execute then writes or reads the property,
' depending on whether the accessor is setting a value. The class is exported through MEF as an
' IElementResolver.
Imports System.ComponentModel.Composition
Imports Microsoft.Office.Interop
Imports cyrevan.script.common
Imports cyrevan.script.office
 
<Export(GetType(IElementResolver))> _
Public Class ScaleWithDocHeaderFooterResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_pagesetup_scalewithdocheaderfooter = New action_pagesetup_scalewithdocheaderfooter(ResolverActionAttributes.none)
        _actions.Add(action_pagesetup_scalewithdocheaderfooter)
        
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ScaleWithDocHeaderFooter"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPageSetupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.scalewithdocheaderfooter"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "scalewithdocheaderfooter"
        End Get
    End Property


#Region "ScaleWithDocHeaderFooterResolver.action_pagesetup_scalewithdocheaderfooter "

    Public Class action_pagesetup_scalewithdocheaderfooter
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is the page-setup type and the declared result is Boolean, which matches
            ' what the read branch wraps.
            MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPageSetupType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Write path: the value is taken through BooleanVal and passed through UndoubleQuotes
            ' before it is assigned to the property.
            If accessor.isSettingValue Then
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim inst = accessor.prev.result.Obj
                inst.ScaleWithDocHeaderFooter = val
                ' After a write, the result is the page setup itself, not the value just written.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Read path: the current value is wrapped with BooleanType.Result, so later steps
                ' see a result carrying the Boolean type id.
                Dim inst = accessor.prev.result.Obj
                Dim getResult = inst.ScaleWithDocHeaderFooter
                accessor.result = BooleanType.Result(getResult)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

#End Region

End Class
