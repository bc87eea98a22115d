' Exposes a font object's Reflection property to the script engine as a read-only lookup. When the
' previous element in a chain produced a Font2 value, the nested action reads that object's
' Reflection member and wraps it as a reflection-format result. The outer class holds the metadata
' the engine matches on: name, subject and result type ids, and image key. InitializeMetadata
' registers the one action that does the work, whose CanHandle gates on type and whose Execute
' performs the late-bound read.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' MEF exports the class under the IElementResolver contract, so a composition container can
''' discover it without a direct reference.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ReflectionResolver
    Inherits AbstractOfficeResolver

    ' Methods
    Protected Overrides Sub InitializeMetadata()
        ' Registers one action with no parameters; Execute never checks isSettingValue, so only
        ' reading is supported.
        MyClass._actions.Add(New action_font2_reflection(ResolverActionAttributes.None))
    End Sub


    ' Properties
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Reflection"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeFont2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeReflectionFormatType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides the inherited member of the same name, and TypeId returns this value so shared
    ''' and instance lookups agree.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "office.reflection"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return ReflectionResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "reflection"
        End Get
    End Property

    ' Nested Types
    Public Class action_font2_reflection
        Inherits ElementResolverAction
        ' Methods
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("font2", attributes, OfficeFont2Type.Id, OfficeReflectionFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is tested; resolver, scope and context are
            ' unused, and a missing prev would throw here.
            If (accessor.prev.result.TypeId = OfficeFont2Type.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj
            ' Late-bound access on Object is resolved at run time, so a subject without Reflection
            ' fails here and not at compile time.
            Dim result As Object = subject.Reflection

            accessor.result = OfficeReflectionFormatType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
