' Lets a script read the Glow member of a font2 object produced by the previous step and passes it
' on wrapped as a glow-format result. InitializeMetadata registers one action with no parameters.
' CanHandle accepts the step only when the previous result carries the font2 type id, and Execute
' then reads the member and marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class GlowResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim a1 = New action_font2_glow(ResolverActionAttributes.DefaultGet)

        _actions.Add(a1)

    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Glow"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeFont2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeGlowFormatType.Id
        End Get
    End Property

    ''' <summary>
    ''' The value office.glow is exposed as a shared property and also returned by TypeId, so both
    ''' give the same identifier.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.glow"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "glow"
        End Get
    End Property

    ' <action subject="font2" result="glowformat">

    Class action_font2_glow
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("font2", attributes, OfficeFont2Type.Id, OfficeGlowFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeFont2Type.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subj = accessor.prev.result.Obj

            ' No arguments are read from the accessor, so the value comes straight from the
            ' subject object.
            Dim prop = subj.Glow

            ' The wrapped value is stored on the accessor before it is returned, tagged with the
            ' glow-format type id that type-id checks like the CanHandle above compare against.
            accessor.result = OfficeGlowFormatType.Result(prop)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' </action>
End Class
