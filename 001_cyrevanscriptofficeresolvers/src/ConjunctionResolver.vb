' Lets scripts read or assign the Conjunction member of an ODSO filter object as one step in a
' chain of element accesses. The MEF export lets a composition container find the class as an
' IElementResolver. InitializeMetadata registers the single nested action. That action's CanHandle
' checks the type of the previous step's result, and its Execute reads or writes through the
' shared ElementAccessor and marks it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ConjunctionResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The action added here holds all the get and set logic, while the properties below only
    ''' describe the subject and result types it works with.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_odsofilter_conjunction As New action_odsofilter_conjunction(0)
        _actions.Add(action_odsofilter_conjunction)

    End Sub

    Public Sub New()

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "Conjunction"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeODSOFilterType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoFilterConjunctionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.conjunction"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "conjunction"
        End Get
    End Property

    Public Class action_odsofilter_conjunction
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("odsofilter", attributes, OfficeODSOFilterType.Id, OfficeMsoFilterConjunctionType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The step is accepted only when the previous step produced an ODSO filter, so Execute
            ' can treat prev.result.Obj as that filter; any other subject type returns False.
            If accessor.prev.result.TypeId = OfficeODSOFilterType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' An assignment writes the converted script value to the filter and passes the filter
            ' itself on as the result, so a following step still works on the same object. A read
            ' wraps the current Conjunction value as an MsoFilterConjunction result. Both branches
            ' set resolved before returning.
            If accessor.isSettingValue Then
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim subj = accessor.prev.result.Obj
                subj.Conjunction = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subj = accessor.prev.result.Obj
                Dim v = subj.Conjunction
                accessor.result = OfficeMsoFilterConjunctionType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
