' Exposes XlCubeFieldSubType as a no-argument property of an Excel subject whose value is a new
' Result tagged with the XlCubeFieldSubType type id. InitializeMetadata registers the one action,
' CanHandle admits it only for zero parameters, and Execute builds the result. The xlCube*
' constant resolvers take that type id as their subject, so scripts reach them through this
' property.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class XlCubeFieldSubTypeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Property)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlCubeFieldSubType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlCubeFieldSubTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcubefieldsubtype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlcubefieldsubtype"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids here repeat SubjectTypeIds and ResultTypeIds of the outer
            ' class, so a change to one pair needs the same change to the other.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlCubeFieldSubTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result As Result
            result = New Result
            result.TypeId = ExcelXlCubeFieldSubTypeType.Id
            ' The result is written to the accessor and marked resolved before the same object is
            ' returned.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
