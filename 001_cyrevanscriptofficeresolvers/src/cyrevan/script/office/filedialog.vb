' Exports three reference result types to MEF under IResultType, keyed
' "office.filedialogselecteditems", "office.filedialog" and "office.filetypes". Each holds a
' shared Id that its TypeId returns. Its shared Result factory stamps that Id on a one-argument
' Result wrapping the object. IsReferenceType is True for all three, and IsTypeFor passes through
' to the base class, so none adds matching of its own.
Imports cyrevan.script.office.resolvers
Imports cyrevan.script.common

Namespace Global.cyrevan.script.office
''' <summary>
''' The Id "office.filedialogselecteditems" begins with the dialog's Id "office.filedialog", so code
''' that matched by prefix rather than by whole string would conflate them.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IResultType))> _
Public Class OfficeFileDialogSelectedItemsType
    Inherits AbstractOfficeResultType

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsReferenceType() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.filedialogselecteditems"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Concatenation gives "Office FileDialogSelectedItems", matching the single-literal
            ' form used by other types.
            Return "Office" & " FileDialogSelectedItems"
        End Get
    End Property

    Public Overloads Shared Function Result(ByVal o As Object) As Result
        Dim r As New Result(o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function

End Class

<System.ComponentModel.Composition.Export(GetType(IResultType))> _
Public Class OfficeFileDialogType
    Inherits AbstractOfficeResultType

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsReferenceType() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.filedialog"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Office" & " FileDialog"
        End Get
    End Property

    Public Overloads Shared Function Result(ByVal o As Object) As Result
        ' The object is wrapped as given; nothing here checks that it is a file dialog before it
        ' is tagged "office.filedialog".
        Dim r As New Result(o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function

End Class

<System.ComponentModel.Composition.Export(GetType(IResultType))> _
Public Class OfficeFileTypesType
    Inherits AbstractOfficeResultType

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsReferenceType() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.filetypes"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Office" & " FileTypes"
        End Get
    End Property

    Public Overloads Shared Function Result(ByVal o As Object) As Result
        Dim r As New Result(o)
        r.TypeId = Id
        Return r
    End Function

    ''' <summary>
    ''' Delegates unchanged, so the base class alone decides whether an object counts as this type.
    ''' </summary>
    Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function

End Class
End Namespace
