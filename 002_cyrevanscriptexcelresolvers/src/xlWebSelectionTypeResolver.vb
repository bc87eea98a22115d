' Lets a script read XlWebSelectionType from an Excel subject with no arguments; the answer is a
' Result typed ExcelXlWebSelectionTypeType with no value assigned. That type is the subject of
' xlEntirePage, xlAllTables and xlSpecifiedTables, so this resolver is the step through which
' those three constants are reached. The nested action_noparam handles acceptance and builds the
' result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class XlWebSelectionTypeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The flag is Unspecified rather than VisibleInObjectMenu, which the three constants
        ' beneath it use.
        _actions.Add(New action_noparam(ResolverActionAttributes.Unspecified))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlWebSelectionType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlWebSelectionTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlwebselectiontype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' A type-specific image key, unlike the shared "constant" key of the members under it.
            Return "xlwebselectiontype"
        End Get
    End Property


#Region "actions"

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject ExcelType.Id and result ExcelXlWebSelectionTypeType.Id, mirroring the outer
            ' properties.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlWebSelectionTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Only TypeId is filled in; the Result carries no value.
            Dim resultValue As Result = New Result()
            resultValue.TypeId = ExcelXlWebSelectionTypeType.Id

            ' Must assign the result...
            accessor.result = resultValue
            ' Must mark the accessor as resolved...
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

#End Region
End Class
