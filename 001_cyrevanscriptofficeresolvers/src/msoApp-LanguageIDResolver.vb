' Defines two MEF-exported constant resolvers whose subject type is OfficeMsoAppLanguageIDType:
' msoLanguageIDUIPrevious gives the integer 5 and msoLanguageIDUI gives 2. Each one registers a
' single eval action that answers only parameterless accessors, stores the integer on the
' accessor, marks it resolved and returns it. Their Ids share the prefix office.msoapplanguageid.
Option Explicit On
Option Infer Off

Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported under IElementResolver so a MEF container can find it; it resolves
''' msoLanguageIDUIPrevious to 5.
''' </summary>
<Export(GetType(IElementResolver))> _
   Public Class msoLanguageIDUIPreviousResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoLanguageIDUIPrevious"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAppLanguageIDType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoapplanguageid.msolanguageiduiprevious"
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

    ''' <summary>
    ''' Adds the one action to the inherited _actions list; lookups that carry arguments are left
    ''' unhandled here.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_noparam(ResolverActionAttributes.eval)
        _actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAppLanguageIDType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only accessors without parameters, the same check used by every resolver in
        ''' these files.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' abort if accessor has arguments.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        ''' <summary>
        ''' Ignores scope and context and always writes IntegerType.Result(5).
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' assigns the value.
            accessor.result = IntegerType.Result(5)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves msoLanguageIDUI to 2 under the same language-ID subject type as
''' msoLanguageIDUIPrevious.
''' </summary>
<Export(GetType(IElementResolver))> _
   Public Class msoLanguageIDUIResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoLanguageIDUI"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAppLanguageIDType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoapplanguageid.msolanguageidui"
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

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_noparam(ResolverActionAttributes.eval)
        _actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAppLanguageIDType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' abort if accessor has arguments.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        ''' <summary>
        ''' Writes the fixed integer 2 into the accessor, marks it resolved and returns the same
        ''' object.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' assigns the value.
            accessor.result = IntegerType.Result(2)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
