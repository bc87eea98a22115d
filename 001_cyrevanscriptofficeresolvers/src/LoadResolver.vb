' Adds a script-callable Load step for four Office object kinds: custom XML parts and the color,
' effect and font schemes of a theme. MEF exports the class as an IElementResolver.
' InitializeMetadata registers four actions, each with one String path argument. At run time the
' engine tells them apart through CanHandle, because each action compares the previous result's
' type id with a different subject type. The custom XML part action returns the Boolean that Load
' yields. The three theme scheme actions call Load for its effect and resolve to the empty type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class LoadResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub
    Protected Overrides Sub InitializeMetadata()
        ' Each action gets its own parameter instance. The names differ between FilePath and
        ' FileName, but every one is a String and every Execute reads it back from
        ' accessor.param1.
        Dim action_customxmlpart_load As New action_customxmlpart_load(ResolverActionAttributes.None)
        Dim param1 As New ElementResolverParameter("FilePath", StringType.Id, False)
        action_customxmlpart_load.Add(param1)
        Me._actions.Add(action_customxmlpart_load)
        ' The three theme scheme actions are registered the same way as the custom XML part
        ' action. They differ only in subject type and in returning the empty type instead of a
        ' Boolean.
        Dim action_themecolorscheme_load As New action_themecolorscheme_load(ResolverActionAttributes.None)
        Dim param2 As New ElementResolverParameter("FileName", StringType.Id, False)
        action_themecolorscheme_load.Add(param2)
        Me._actions.Add(action_themecolorscheme_load)
        Dim action_themeeffectscheme_load As New action_themeeffectscheme_load(ResolverActionAttributes.None)
        Dim param3 As New ElementResolverParameter("FileName", StringType.Id, False)
        action_themeeffectscheme_load.Add(param3)
        Me._actions.Add(action_themeeffectscheme_load)
        Dim action_themefontscheme_load As New action_themefontscheme_load(ResolverActionAttributes.None)
        Dim param4 As New ElementResolverParameter("FileName", StringType.Id, False)
        action_themefontscheme_load.Add(param4)
        Me._actions.Add(action_themefontscheme_load)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Load"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The comma-separated list holds one subject type id for each of the four registered
            ' actions, in the same order they are added above.
            Return OfficeCustomXMLPartType.Id & "," & OfficeThemeColorSchemeType.Id & "," & OfficeThemeEffectSchemeType.Id & "," & OfficeThemeFontSchemeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Both result kinds are listed because the custom XML part action yields a Boolean
            ' while the three theme scheme actions yield the empty type.
            Return BooleanType.Id & "," & EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.load"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return LoadResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "load"
        End Get
    End Property

    Public Class action_customxmlpart_load
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("customxmlpart", attributes, OfficeCustomXMLPartType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Among the four actions, this is the one that matches a previous result typed as a
            ' custom XML part.
            If accessor.prev.result.TypeId = OfficeCustomXMLPartType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Parses the path argument, calls Load on the late-bound part, and wraps the Boolean it
        ''' returns with BooleanType.Result before marking the step resolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject, obj As Object
            Dim FilePath As Object
            subject = accessor.prev.result.Obj
            FilePath = ScriptUtils.ParseAccessorParam(accessor.param1)
            obj = subject.Load(FilePath)
            accessor.result = BooleanType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_themecolorscheme_load
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("themecolorscheme", attributes, OfficeThemeColorSchemeType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeThemeColorSchemeType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Load is called as a statement, so any value it returns is discarded. The step resolves
        ''' to EmptyType.Result, in line with the EmptyType id given to the base constructor.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject As Object
            Dim FileName As Object
            subject = accessor.prev.result.Obj
            FileName = ScriptUtils.ParseAccessorParam(accessor.param1)
            subject.Load(FileName)
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_themeeffectscheme_load
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("themeeffectscheme", attributes, OfficeThemeEffectSchemeType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeThemeEffectSchemeType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' This follows the same path as the color scheme action: parse the file name, call Load on
        ''' the wrapped effect scheme, then resolve to the empty type.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject As Object
            Dim FileName As Object
            subject = accessor.prev.result.Obj
            FileName = ScriptUtils.ParseAccessorParam(accessor.param1)
            subject.Load(FileName)
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_themefontscheme_load
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("themefontscheme", attributes, OfficeThemeFontSchemeType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeThemeFontSchemeType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' This repeats the same pattern for a font scheme: the file name comes from
        ''' accessor.param1, Load runs by late binding, and the result is EmptyType.Result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject As Object
            Dim FileName As Object
            subject = accessor.prev.result.Obj
            FileName = ScriptUtils.ParseAccessorParam(accessor.param1)
            subject.Load(FileName)
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
