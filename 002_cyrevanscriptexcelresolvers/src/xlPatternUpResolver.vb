' Exposes xlPatternUp as a constant of the ExcelXlPatternType.Id subject, returning the integer
' -4162. Its only action, created in InitializeMetadata, responds to parameterless access by
' wrapping the value in an IntegerType Result. It then sets that result on the accessor and the
' resolved flag, and returns it. The metadata properties give the script name, the dotted lookup
' Id and the integer result type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlPatternUpResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' The action is flagged Property and added as this resolver's only action.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Property)
        _actions.Add(action_noparam)

    End Sub


    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPatternType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, _
                            ByVal accessor As ElementAccessor) As Boolean

            ' Zero parameters is the only case that returns True.
            If (accessor.Has0Params) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, _
                            ByVal accessor As ElementAccessor) As Object

            ' For example, reading xlPatternUp yields an integer Result of -4162, stored on the
            ' accessor with resolved set to True.
            Dim res As Result = IntegerType.Result(-4162)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlPatternUp"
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
            ' The id appends the lowercased name to the excel.xlpattern id.
            Return "excel.xlpattern.xlpatternup"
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
