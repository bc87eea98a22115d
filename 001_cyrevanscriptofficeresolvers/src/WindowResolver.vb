' Gives scripts a "Window" member on custom task panes. The single registered action accepts a
' step whose previous result has OfficeCustomTaskPaneType.Id. It reads the pane's Window member,
' returns it wrapped as a generic object result and marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class WindowResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Only one action is registered, matching the single id returned by SubjectTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim resolver_action = New action_customtaskpane_window(ResolverActionAttributes.None)
        _actions.Add(resolver_action)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Window"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCustomTaskPaneType.Id
        End Get
    End Property

    ''' <summary>
    ''' ObjectType is used rather than a specific Office type, so later steps see the window as a
    ''' plain object result.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "office.window"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "window"
        End Get
    End Property

    Public Class action_customtaskpane_window
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customtaskpane", _
                        attributes, _
                        OfficeCustomTaskPaneType.Id, _
                        ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle( _
                 resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCustomTaskPaneType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute( _
                    ByVal resolver As IElementResolver, _
                    ByVal scope As Scope, _
                    ByVal context As ElementContext, _
                    ByVal accessor As ElementAccessor _
                    ) As Object
            ' Execute does not check isSettingValue. On every call it reads Window from the
            ' previous result's object and wraps it with ObjectType.Result.
            Dim obj = accessor.prev.result.Obj
            Dim retVal = obj.Window
            accessor.result = ObjectType.Result(retVal)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
