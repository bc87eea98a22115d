' Exposes the ActivatePrevious call on Excel window objects as a script element resolver. The
' resolver class only declares metadata: its name, the window type it accepts, the object type it
' yields, and one nested action added to the inherited action list. When a step runs, the action
' checks the type id of the previous step's result. If that result is a window, it calls
' ActivatePrevious on the object and stores the wrapped return value back on the same accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

''' <summary>
''' Exported through MEF under the IElementResolver contract, so a composition container can find it
''' alongside the other Excel resolvers.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class ActivatePreviousResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Adds the single window action to the inherited _actions list, passing 0 as its
    ''' ResolverActionAttributes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_window_activateprevious As New action_window_activateprevious(0)
        _actions.Add(action_window_activateprevious)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ActivatePrevious"
        End Get
    End Property

    ''' <summary>
    ''' Holds a single subject type id; the resolvers that accept several subjects join their ids
    ''' with commas instead.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWindowType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.activateprevious"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "activateprevious"
        End Get
    End Property

    Public Class action_window_activateprevious
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("window", attributes,
                ExcelWindowType.Id,
                cyrevan.script.common.ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Matches only on the type id of the previous step's result; the resolver, scope and
        ''' context arguments are not consulted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Reads the previous step's object, invokes ActivatePrevious on it, and wraps whatever it
        ''' returns with ObjectType.Result, which matches the ObjectType result id given to the base
        ''' constructor.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim window = accessor.prev.result.Obj
            Dim ret = window.ActivatePrevious()
            ' The result is stored on the accessor before resolved is set, and that same value is
            ' returned, so callers can read it from either place.
            accessor.result = cyrevan.script.common.ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
