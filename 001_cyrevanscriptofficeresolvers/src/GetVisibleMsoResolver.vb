' Exposes a script step that, given a command-bars object from the previous step, calls
' GetVisibleMso on it with one idMso argument and returns the answer as a boolean result. The
' class is exported to MEF as an IElementResolver. InitializeMetadata builds the single action and
' its parameter. The nested action's CanHandle checks the incoming type before Execute makes the
' call and records the result on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class GetVisibleMsoResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim a1 = New action_commandbars_getvisiblemso(ResolverActionAttributes.DefaultExecute)

        ' The only parameter is named idMso and typed as a string, and Execute reads it from
        ' accessor.param1.
        Dim p1 = New ElementResolverParameter("idMso", StringType.Id, False)
        a1.Add(p1)

        _actions.Add(a1)

    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "GetVisibleMso"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCommandBarsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' This is Shared so the identifier can be read without an instance, and TypeId returns this
    ''' same value.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.getvisiblemso"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "getvisiblemso"
        End Get
    End Property

    ' <action subject="commandbars" result="boolean">

    Class action_commandbars_getvisiblemso
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("commandbars", attributes, OfficeCommandBarsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous step's result decides whether this action applies.
            ' Execute depends on that check because it calls GetVisibleMso on that result's
            ' object.
            If accessor.prev.result.TypeId = OfficeCommandBarsType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subj = accessor.prev.result.Obj

            Dim idMso = ScriptUtils.ParseAccessorParam(accessor.param1)

            Dim prop = subj.GetVisibleMso(idMso)

            accessor.result = BooleanType.Result(prop)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' </action>
End Class
