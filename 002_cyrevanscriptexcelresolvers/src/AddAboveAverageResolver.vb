' Resolves a step named AddAboveAverage on a format-conditions result. It reads the
' AddAboveAverage member of that object and wraps whatever comes back as a generic ObjectType
' result. The class is exported through MEF as an IElementResolver. Its one action is registered
' in InitializeMetadata and is accepted only when the previous step is tagged with the
' format-conditions type id.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class AddAboveAverageResolver
    Inherits AbstractExcelResolver

    Public Class action_formatconditions_addaboveaverage
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' These ids tie the action to format-conditions subjects and object results, matching
            ' SubjectTypeIds and ResultTypeIds.
            MyBase.New("formatconditions", attributes, ExcelFormatConditionsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Results carrying any other type id are refused, so the member is never read on an
            ' object of another kind.
            If accessor.prev.result.TypeId = ExcelFormatConditionsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim subject = accessor.prev.result.Obj
            ' The member is accessed with no arguments, so each evaluation of this step repeats
            ' the access on the subject.
            Dim obj = subject.AddAboveAverage
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_formatconditions_addaboveaverage(0)
        _actions.Add(action0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddAboveAverage"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelFormatConditionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.addaboveaverage"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "addaboveaverage"
        End Get
    End Property
End Class
