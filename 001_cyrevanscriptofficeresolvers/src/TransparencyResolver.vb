' Exposes the Transparency of an Office gradient stop to scripts as a double value that can be
' read or assigned. The exported resolver registers a single action, and its CanHandle accepts the
' chain only when the previous element resolved to a gradient stop. Execute either writes the
' accessor's DoubleVal to that stop or reads Transparency back as a DoubleType result, and it
' marks the accessor resolved in both cases.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolves Transparency
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class TransparencyResolver

    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' One action only, matching the single id returned by SubjectTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim act1 As New action_gradientstop_transparency(ResolverActionAttributes.None)
        _actions.Add(act1)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Transparency"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return (OfficeGradientStopType.Id)
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return (DoubleType.Id)
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.transparency"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return ("transparency")
        End Get
    End Property

    Public Class action_gradientstop_transparency
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("gradientstop", attributes, OfficeGradientStopType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only gradient stops pass; with any other previous result type this action is not
            ' used.
            If accessor.prev.result.TypeId = OfficeGradientStopType.Id Then
                Return (True)
            End If
            Return (False)
        End Function

        Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue = True Then
                ' v is a Double. The late-bound assignment converts it to the type of the
                ' Transparency property at run time.
                Dim v As Double = accessor.value.DoubleVal
                With accessor.prev.result.Obj
                    .Transparency = v
                End With
                ' An assignment yields the gradient stop itself, not the new value, so a further
                ' member can be applied to the same stop.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim propval = .Transparency
                    ' Read path wraps the raw property value; for example, 0.25 becomes a
                    ' DoubleType result holding 0.25.
                    accessor.result = DoubleType.Result(propval)
                    accessor.resolved = True
                End With
            End If
            Return (accessor.result)

        End Function

    End Class

End Class
