Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.uia.office


'    ActivateMicrosoftApp Method

'    Activates the specified Microsoft application. 
'    Microsoft Excel can't return properties, return 
'    objects, or receive events from another Microsoft 
'    application, so using this method gives your code 
'    the kind of access you might need.



'Syntax

'        expression.ActivateMicrosoftApp(Index) 

'        expression Required. 
'        An expression that returns an Application object.

'        Index Required. XlMSApplication.
'        Name of the application to activate. Can be one of 
'        these XlMSApplication constants: 

'        xlMicrosoftAccess 

'        xlMicrosoftFoxPro 

'        xlMicrosoftMail






<Export(GetType(IElementResolver))>
Public Class ActivateMicrosoftAppResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' MEF creates the exported resolver through this parameterless constructor, so it has to
    ''' stay public and take no arguments.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        Dim action As ElementResolverAction
        Dim p As ElementResolverParameter

        action = New action_application_activatemicrosoftapp(0)
        ' Index is typed as ExcelXlMSApplicationType, so the script supplies one of the
        ' XlMSApplication constants listed above instead of a free number.
        p = New ElementResolverParameter("Index", ExcelXlMSApplicationType.Id, False)
        action.Add(p)
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ActivateMicrosoftApp"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the application object, not a worksheet function, even though
            ' this file lives beside the math resolvers.
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.activatemicrosoftapp"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "activatemicrosoftapp"
        End Get
    End Property

    Public Class action_application_activatemicrosoftapp
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action category "application" and the subject and result types here repeat
            ' the declarations of the resolver and should be changed together with them.
            MyBase.New("application", attributes, ExcelApplicationType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean

            ' The action applies only when the previous step produced an application object;
            ' any other subject type gives False.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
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
            Dim p1 As Object = ParseAccessorParam(accessor.param1)

            ' The method is called for its side effect of activating the other program, and
            ' any return value is discarded.
            xo.ActivateMicrosoftApp(p1)

            ' An empty result matches the declared EmptyType, so later steps get no value to
            ' chain on.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
