' Lets scripts read or assign FitToPagesTall on a page-setup object, exported through MEF as an
' IElementResolver. The single parameterless action registered in InitializeMetadata accepts only
' accessors whose previous result carries the page-setup type id. Unlike the integer-valued
' page-setup resolvers, both directions use the general object type: writes take the accessor's
' AnyVal, and reads wrap the property as an ObjectType result, so values are not narrowed to one
' scalar type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class FitToPagesTallResolver : Inherits AbstractExcelResolver
#Region " ============================== Action Classes ============================== "
    Public Class action_pagesetup_fittopagestall
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pagesetup", attributes, Excel.ExcelPageSetupType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = Excel.ExcelPageSetupType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' AnyVal, not IntegerVal, supplies the assigned value, which then passes through
                ' UndoubleQuotes into a String before the late-bound property set.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim x As Object = accessor.prev.result.Obj
                x.FitToPagesTall = v
                ' After a set, the page-setup result is passed on unchanged so the chain stays on
                ' the same object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim x As Object = accessor.prev.result.Obj
                Dim _r As Object = x.FitToPagesTall
                ' Wrapping with ObjectType.Result keeps the raw late-bound value under the general
                ' object type id that ResultTypeIds declares.
                accessor.result = ObjectType.Result(_r)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
#End Region
    Protected Overrides Sub InitializeMetadata()
        ' No parameters are registered, since the property is read and written without arguments.
        Dim a0 As New action_pagesetup_fittopagestall(Nothing)
        _actions.Add(a0)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "FitToPagesTall"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return Excel.ExcelPageSetupType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.fittopagestall"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "fittopagestall"
        End Get
    End Property
End Class
