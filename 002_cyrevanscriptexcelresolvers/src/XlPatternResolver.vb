' Resolves the name XlPattern, applied to an element of ExcelType.Id, to a Result that carries the
' type id ExcelXlPatternType.Id and no value. The nested action accepts only parameterless access,
' stores that result on the accessor and flags it resolved. The constant resolvers for pattern
' values list ExcelXlPatternType.Id as their subject, so a script can step from the Excel subject
' through this result to one of those constants.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract, so a
''' composition container can discover it without a direct reference.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlPatternResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' Registered with ResolverActionAttributes.None, whereas the pattern constant resolvers
        ' register their actions with Property.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_noparam)

    End Sub

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlPatternType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, _
                            ByVal accessor As ElementAccessor) As Boolean

            If (accessor.Has0Params) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, _
                            ByVal accessor As ElementAccessor) As Object

            ' Only TypeId is set on the new Result and no value is stored, so the result works as
            ' a typed handle rather than as data.
            Dim res As New script.common.Result
            res.TypeId = ExcelXlPatternType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlPattern"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String

        Get
            Return ExcelXlPatternType.Id
        End Get

    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlpattern"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlpattern"
        End Get
    End Property
End Class
