' Defines xlPhoneticAlignCenter as an integer constant on a subject of
' ExcelXlPhoneticAlignmentType.Id, not the pattern type used by the xlPattern constants.
' InitializeMetadata adds one Property-flagged action that accepts only parameterless access. When
' executed, it stores an IntegerType Result of 2 on the accessor, sets resolved and returns the
' result. The Id places it under excel.xlphoneticalignment.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlPhoneticAlignCenterResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' A single action is registered with the Property attribute.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Property)
        _actions.Add(action_noparam)

    End Sub


    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject type passed here is ExcelXlPhoneticAlignmentType.Id, which
            ' SubjectTypeIds repeats below.
            MyBase.New("noparam", attributes, ExcelXlPhoneticAlignmentType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, _
                            ByVal accessor As ElementAccessor) As Boolean

            ' Has0Params alone decides; an access with arguments yields False.
            If (accessor.Has0Params) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, _
                            ByVal accessor As ElementAccessor) As Object

            ' The resolved value is the literal 2, independent of the scope and context passed in.
            Dim res As Result = IntegerType.Result(2)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlPhoneticAlignCenter"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String

        Get
            Return IntegerType.Id
        End Get

    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPhoneticAlignmentType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id is excel.xlphoneticalignment followed by the lowercased constant name.
            Return "excel.xlphoneticalignment.xlphoneticaligncenter"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
