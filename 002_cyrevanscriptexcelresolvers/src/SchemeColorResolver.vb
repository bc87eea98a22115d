' Exposes the SchemeColor property of an Excel color format as an integer that scripts can read or
' assign. One action is registered for the color-format subject. CanHandle selects it by the
' previous result's type id, and Execute branches on isSettingValue to write or read. The class is
' exported through MEF as an IElementResolver.
Imports System.ComponentModel.Composition
Imports Microsoft.Office.Interop
Imports cyrevan.script.common
Imports cyrevan.script.office
 
<Export(GetType(IElementResolver))> _
Public Class SchemeColorResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_colorformat_schemecolor = New action_colorformat_schemecolor(ResolverActionAttributes.none)
        _actions.Add(action_colorformat_schemecolor)
        
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SchemeColor"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelColorFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.schemecolor"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "schemecolor"
        End Get
    End Property


#Region "SchemeColorResolver.action_colorformat_schemecolor "

    Public Class action_colorformat_schemecolor
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Declares the color-format type as the subject and integer as the result, matching
            ' the wrapper used on the read path.
            MyBase.New("colorformat", attributes, ExcelColorFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelColorFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                ' Write path: the value comes through IntegerVal and UndoubleQuotes and is
                ' assigned as is, with no range check here.
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim inst = accessor.prev.result.Obj
                inst.SchemeColor = val
                ' After a write the color format itself is returned, so the chain can keep working
                ' on it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim inst = accessor.prev.result.Obj
                ' Read path: the property value is wrapped with IntegerType.Result, so later steps
                ' see an integer-typed result.
                Dim getResult = inst.SchemeColor
                accessor.result = IntegerType.Result(getResult)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

#End Region

End Class
