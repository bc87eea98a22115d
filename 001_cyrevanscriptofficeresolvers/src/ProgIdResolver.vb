' Reads the ProgId string of a COM add-in for the script engine, and is exported through MEF as an
' IElementResolver. One action is registered. CanHandle accepts a previous result whose type id is
' OfficeCOMAddInType, and Execute wraps the add-in's ProgId as a StringType result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class ProgIdResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_comaddin_progid as New action_comaddin_progid(0)
        _actions.Add(action_comaddin_progid)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ProgId"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' A single subject id, so no comma-joined list is built here, unlike resolvers with
            ' several subjects.
            Return OfficeCOMAddInType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.progid"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return ProgIdResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "progid"
        End Get
    End Property

    Public Class action_comaddin_progid
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("comaddin", attributes,OfficeCOMAddInType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Exact type id comparison; Execute below assumes the wrapped object is a COM add-in.
            If accessor.prev.result.TypeId = OfficeCOMAddInType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Read-only: isSettingValue is never checked, so the current ProgId is returned and the
        ''' accessor marked resolved whatever mode the step is in.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            With accessor.prev.result.Obj
                Dim cur_value = .ProgId
                accessor.result = StringType.Result(cur_value)
                accessor.resolved = True
            End With
            Return accessor.result

        End Function
    End Class

End Class
