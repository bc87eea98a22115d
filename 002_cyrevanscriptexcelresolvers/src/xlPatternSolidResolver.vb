' Maps xlPatternSolid on an ExcelXlPatternType.Id subject to the integer 1. CanHandle lets only an
' access with zero parameters through, and Execute then creates the integer Result, stores it on
' the accessor, marks it resolved and returns it. The result does not depend on scope or context.
' Name, Id, SubjectTypeIds, ResultTypeIds and ImageKeys describe the constant to the rest of the
' resolver machinery.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlPatternSolidResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' As in the sibling pattern constants, the action carries the Property attribute.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Property)
        _actions.Add(action_noparam)

    End Sub


    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPatternType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' A parameterised access such as xlPatternSolid(2) fails Has0Params, so this returns
        ''' False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, _
                            ByVal accessor As ElementAccessor) As Boolean

            If (accessor.Has0Params) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, _
                            ByVal accessor As ElementAccessor) As Object

            ' 1 is wrapped as an integer Result, in line with the IntegerType.Id reported by
            ' ResultTypeIds.
            Dim res As Result = IntegerType.Result(1)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlPatternSolid"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String

        Get
            Return IntegerType.Id
        End Get

    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPatternType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id nests the constant under excel.xlpattern in lowercase.
            Return "excel.xlpattern.xlpatternsolid"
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
