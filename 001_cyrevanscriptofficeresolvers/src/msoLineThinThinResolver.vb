' Resolves msoLineThinThin to the fixed integer 2 for a subject typed OfficeMsoLineStyleType. Its
' one parameterless action, registered with the Readonly attribute, runs only when the element has
' no arguments. That action fills the accessor with the IntegerType result, marks it resolved and
' returns it, the same path the other line-style constant resolvers here follow.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' MEF discovers the class through this Export under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoLineThinThinResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' One action only, so the element has no overload that takes parameters.
        Dim noparamAction As New action_noparam(ResolverActionAttributes.Readonly)
        _actions.Add(noparamAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLineThinThin"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLineStyleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lower-cased element name appended to "office.msolinestyle."; TypeId returns this
            ' value.
            Return "office.msolinestyle.msolinethinthin"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

#Region "action_0params"
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLineStyleType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Example: a script using msoLineThinThin bare sees Has0Params True and gets True
            ' here; when Has0Params is False, the result is False.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 2 sits between the 3 and 4 returned by thin-thick and thick-thin under the same
            ' subject type; keeping these values apart keeps the three styles distinguishable.
            Dim actionResult As Result = IntegerType.Result(2)
            accessor.result = actionResult
            ' Storing result first and then raising resolved leaves the accessor carrying both the
            ' value and the flag before it is returned.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#End Region
End Class
