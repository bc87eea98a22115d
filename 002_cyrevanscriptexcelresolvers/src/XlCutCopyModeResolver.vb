' Makes XlCutCopyMode available as an argument-free property on an Excel subject; the value is a
' newly created Result tagged with the XlCutCopyMode type id. InitializeMetadata adds the single
' action, whose CanHandle requires zero parameters and whose Execute builds that Result and
' records it on the accessor. xlCopy and xlCut declare this type id as their subject.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exporting under IElementResolver lets a MEF container that imports that contract compose this
''' resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlCutCopyModeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Property)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlCutCopyMode"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlCutCopyModeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcutcopymode"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlcutcopymode"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action's subject is ExcelType.Id and its result ExcelXlCutCopyModeType.Id, in
            ' the same order and with the same values as SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlCutCopyModeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result As Result
            result = New Result
            result.TypeId = ExcelXlCutCopyModeType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
