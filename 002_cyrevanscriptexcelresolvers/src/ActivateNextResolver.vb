' Lets a script call ActivateNext on a window object through an MEF-exported resolver.
' InitializeMetadata registers a single action with no parameters, so the step takes no arguments.
' CanHandle accepts a step only when the previous step yielded a window object. Execute then calls
' ActivateNext on that object late-bound and wraps whatever it returns as a generic object result
' for the next step.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.uia.office


'    ActivateNext Method

'    Activates the window above, below, or next to 
'    the active window.



'Syntax

'        expression.ActivateNext() 

'        expression. Required.
'        An expression that returns a Window object.






<Export(GetType(IElementResolver))>
Public Class ActivateNextResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        Dim action As ElementResolverAction

        ' No ElementResolverParameter is added, which is why Execute never reads accessor.param1.
        action = New action_window_activatenext(0)
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ActivateNext"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWindowType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result type is the generic object id, matching the ObjectType.Result wrapping
            ' done in Execute.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.activatenext"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "activatenext"
        End Get
    End Property

    Public Class action_window_activatenext
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean

            ' The window type check is what lets Execute call ActivateNext on the previous object
            ' without testing it again.
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object

            Dim xo As Object = accessor.prev.result.Obj
            Dim oo As Object

            ' The return value is kept rather than discarded and is wrapped as an object result
            ' without its type being inspected. The call is bound at run time since xo is Object.
            oo = xo.ActivateNext()

            accessor.result = ObjectType.Result(oo)
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
