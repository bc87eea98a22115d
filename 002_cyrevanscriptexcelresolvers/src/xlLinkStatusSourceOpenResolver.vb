' Resolves the xlLinkStatusSourceOpen member of an ExcelXlLinkStatusType value to the integer 9.
' It follows the same pattern as the other link-status constants: a Hidden, parameterless action
' that writes a fixed IntegerType result onto the accessor. Its subject type places it under the
' value produced by XlLinkStatusResolver.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class xlLinkStatusSourceOpenResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Hidden, whereas XlLinkStatusResolver registers its action as Normal.
        _actions.Add(New action_noparam(ResolverActionAttributes.Hidden))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlLinkStatusSourceOpen"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' An integer result type; no further Excel type id is produced here.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' This shares its subject with the other xlLinkStatus members, so they are siblings
            ' under one parent type.
            Return ExcelXlLinkStatusType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The dotted id combines the parent type's id with this member's name.
            Return "excel.xllinkstatus.xllinkstatussourceopen"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlLinkStatusSourceOpenResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The "constant" image key is common to all the fixed-value members.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids passed here must correspond to the resolver's own
            ' properties.
            MyBase.New("noparam", attributes, ExcelXlLinkStatusType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only a bare member access, with no parameters.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Worked case: any accepted call yields an integer result of 9, whatever the scope.
            Dim result = IntegerType.Result(9)

            ' The same result object is placed on the accessor, marked resolved and returned.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
