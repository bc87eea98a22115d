' Declares the result type whose Id is office.bulletformat2, exported through MEF as an
' IResultType and drawing its resources from AbstractOfficeResultType.
Imports cyrevan.script.office.resolvers
Imports cyrevan.script.common

Namespace Global.cyrevan.script.office

    ''' <summary>
    ''' OfficeBulletFormat2Type Result
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class OfficeBulletFormat2Type
        Inherits AbstractOfficeResultType

        Public Sub New()

        End Sub

        Public Overrides ReadOnly Property TypeId As String
            Get
                Return OfficeBulletFormat2Type.Id
            End Get
        End Property

        ''' <summary>
        ''' Returns True for every instance, with no check on any particular object.
        ''' </summary>
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id As String
            Get
                Return "office.bulletformat2"
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office BulletFormat2"
            End Get
        End Property

        ''' <summary>
        ''' Wraps o in a new Result stamped with this type's Id, so callers need not set TypeId
        ''' themselves.
        ''' </summary>
        Public Shared Function Result(o As Object) As Common.Result
            Dim k As New Result(o)
            k.TypeId = OfficeBulletFormat2Type.Id
            Return k
        End Function

        ''' <summary>
        ''' Adds nothing to the base check and passes the object straight through.
        ''' </summary>
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

End Namespace
