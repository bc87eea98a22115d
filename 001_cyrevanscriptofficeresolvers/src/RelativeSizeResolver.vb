' Gives scripts read and write access to a bullet format's RelativeSize as a Double. The outer
' class declares a BulletFormat2 subject and a Double result and registers one action. CanHandle
' checks that the previous element produced a bullet format. Execute branches on isSettingValue.
' On a write it assigns the accessor's Double through late binding and keeps the bullet format as
' the result. On a read it wraps the fetched value as a Double result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported with MEF under IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class RelativeSizeResolver
    Inherits AbstractOfficeResolver

    ' Methods
    Protected Overrides Sub InitializeMetadata()
        ' No parameters are declared because the value to set arrives on accessor.value, not as an
        ' argument.
        MyClass._actions.Add(New action_bulletformat2_relativesize(ResolverActionAttributes.None))
    End Sub


    ' Properties
    Public Overrides ReadOnly Property Name As String
        Get
            Return "RelativeSize"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeBulletFormat2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "office.relativesize"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return RelativeSizeResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "relativesize"
        End Get
    End Property

    ' Nested Types
    Public Class action_bulletformat2_relativesize
        Inherits ElementResolverAction
        ' Methods
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("bulletformat2", attributes, OfficeBulletFormat2Type.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is compared; resolver, scope and context play no
            ' part.
            If (accessor.prev.result.TypeId = OfficeBulletFormat2Type.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Both branches mark the element resolved; the flag only chooses between assigning and
            ' reading.
            If accessor.isSettingValue Then
                ' The Double is handed to the late-bound setter as a number.
                Dim v1 As Double = accessor.value.DoubleVal
                Dim subject As Object = accessor.prev.result.Obj
                ' Late-bound property set on Object, resolved at run time.
                subject.RelativeSize = v1
                ' After a set the result stays the bullet format, so assigning 0.8 stores 0.8 on
                ' the subject while the element's value is still the subject, not 0.8.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject As Object = accessor.prev.result.Obj
                ' Late-bound read; whatever the subject returns is passed to DoubleType.Result
                ' unchecked.
                Dim result As Object = subject.RelativeSize

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

End Class
