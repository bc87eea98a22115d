' Defines thirteen enum result types, each exported to MEF under the IResultType contract so a
' container can gather them alongside the reference types. Every class overrides IsEnumType to
' return True rather than IsReferenceType. Its shared Result factory builds the wrapper with
' Nothing as the first constructor argument and the value as the second, then tags it with the
' class's shared Id. TypeId echoes that Id, Name gives the mixed-case form, and IsTypeFor defers
' to AbstractOfficeResultType. Adding another enum type means copying this shape with a new,
' distinct Id.
Imports cyrevan.script.office.resolvers
Imports cyrevan.script.common

Namespace Global.cyrevan.script.office
''' <summary>
''' The class name doubles "Type" because it wraps the stem MsoAlertButtonType; the Id below uses
''' the stem only once.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IResultType))> _
Public Class OfficeMsoAlertButtonTypeType
    Inherits AbstractOfficeResultType

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Overriding IsEnumType, not IsReferenceType, is what separates these thirteen classes from
    ''' the reference types elsewhere in this document.
    ''' </summary>
    Public Overrides ReadOnly Property IsEnumType() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoalertbuttontype"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Office MsoAlertButtonType"
        End Get
    End Property

    ''' <summary>
    ''' Trace: Result(v) creates New Result(Nothing, v), sets TypeId to "office.msoalertbuttontype"
    ''' and returns it. The parameter v is typed Object, so a boxed enum or a plain integer is
    ''' accepted with no check here.
    ''' </summary>
    Public Overloads Shared Function Result(ByVal o As Object) As Result
        Dim r As New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function

End Class

''' <summary>
''' Exported like its siblings under the IResultType contract, so these classes are told apart by
''' TypeId rather than by the contract they share.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IResultType))> _
Public Class OfficeMsoAlertCancelTypeType
    Inherits AbstractOfficeResultType

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoalertcanceltype"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Office MsoAlertCancelType"
        End Get
    End Property

    Public Overloads Shared Function Result(ByVal o As Object) As Result
        ' Nothing fills the first slot, matching the other enum factories; the reference-type
        ' factories instead pass o as the sole argument.
        Dim r As New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function

End Class

<System.ComponentModel.Composition.Export(GetType(IResultType))> _
Public Class OfficeMsoAlertDefaultTypeType
    Inherits AbstractOfficeResultType

    ''' <summary>
    ''' Returns the shared Id, so TypeId on an instance and the tag set by Result both read
    ''' "office.msoalertdefaulttype".
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoalertdefaulttype"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Yields "Office MsoAlertDefaultType" as a single literal, unlike several reference
            ' types that join "Office" and the stem with &.
            Return "Office MsoAlertDefaultType"
        End Get
    End Property

    Public Overloads Shared Function Result(ByVal o As Object) As Result
        Dim r As New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function

End Class

<System.ComponentModel.Composition.Export(GetType(IResultType))> _
Public Class OfficeMsoAlertIconTypeType
    Inherits AbstractOfficeResultType

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The Id is the lowercase "office." prefix plus the lowercased stem, so
            ' MsoAlertIconType becomes "office.msoalerticontype".
            Return "office.msoalerticontype"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Office MsoAlertIconType"
        End Get
    End Property

    Public Overloads Shared Function Result(ByVal o As Object) As Result
        Dim r As New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    ''' <summary>
    ''' Pure delegation: the base class wholly decides which objects this type claims.
    ''' </summary>
    Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function

End Class

<System.ComponentModel.Composition.Export(GetType(IResultType))> _
Public Class OfficeMsoAlignCmdType
    Inherits AbstractOfficeResultType

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The stem does not end in Type, so the class name carries a single Type suffix and
            ' the Id is "office.msoaligncmd".
            Return "office.msoaligncmd"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Office MsoAlignCmd"
        End Get
    End Property

    Public Overloads Shared Function Result(ByVal o As Object) As Result
        ' Because TypeId is set after construction, any value the Result constructor might assign
        ' to TypeId is replaced by "office.msoaligncmd".
        Dim r As New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function

End Class

<System.ComponentModel.Composition.Export(GetType(IResultType))> _
Public Class OfficeMsoAnimationTypeType
    Inherits AbstractOfficeResultType

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Reads the shared Id, so changing the string in one place updates both TypeId and the
            ' factory's tag.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoanimationtype"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Name and Id carry the same stem: one in mixed case with a space after Office, the
            ' other lowercased with a dot.
            Return "Office MsoAnimationType"
        End Get
    End Property

    Public Overloads Shared Function Result(ByVal o As Object) As Result
        Dim r As New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function

End Class

<System.ComponentModel.Composition.Export(GetType(IResultType))> _
Public Class OfficeMsoAppLanguageIDType
    Inherits AbstractOfficeResultType

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The mixed-case ID at the end of the stem is lowercased as well, giving
            ' "office.msoapplanguageid".
            Return "office.msoapplanguageid"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Office MsoAppLanguageID"
        End Get
    End Property

    Public Overloads Shared Function Result(ByVal o As Object) As Result
        ' The factory does not inspect the value; it is stored as passed, whatever its numeric
        ' content.
        Dim r As New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function

End Class

''' <summary>
''' First of three arrowhead enum types; their Ids differ only in the last word, which is length,
''' style or width.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IResultType))> _
Public Class OfficeMsoArrowheadLengthType
    Inherits AbstractOfficeResultType

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Id for the length variant; results wrapping such a value get this exact string as
            ' TypeId.
            Return "office.msoarrowheadlength"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Office MsoArrowheadLength"
        End Get
    End Property

    Public Overloads Shared Function Result(ByVal o As Object) As Result
        Dim r As New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function

End Class

<System.ComponentModel.Composition.Export(GetType(IResultType))> _
Public Class OfficeMsoArrowheadStyleType
    Inherits AbstractOfficeResultType

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Keep distinct from "office.msoarrowheadlength" and "office.msoarrowheadwidth", since
            ' the Id is the only thing tagging a result with its type.
            Return "office.msoarrowheadstyle"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Name mirrors the Id stem in mixed case: "Office MsoArrowheadStyle".
            Return "Office MsoArrowheadStyle"
        End Get
    End Property

    Public Overloads Shared Function Result(ByVal o As Object) As Result
        Dim r As New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function

End Class

<System.ComponentModel.Composition.Export(GetType(IResultType))> _
Public Class OfficeMsoArrowheadWidthType
    Inherits AbstractOfficeResultType

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoarrowheadwidth"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Office MsoArrowheadWidth"
        End Get
    End Property

    Public Overloads Shared Function Result(ByVal o As Object) As Result
        ' Same two-argument construction as every enum factory here; the result is tagged
        ' "office.msoarrowheadwidth".
        Dim r As New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function

End Class

<System.ComponentModel.Composition.Export(GetType(IResultType))> _
Public Class OfficeMsoAutomationSecurityType
    Inherits AbstractOfficeResultType

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Only IsEnumType is overridden here; IsReferenceType is left to the base class.
    ''' </summary>
    Public Overrides ReadOnly Property IsEnumType() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoautomationsecurity"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Office MsoAutomationSecurity"
        End Get
    End Property

    Public Overloads Shared Function Result(ByVal o As Object) As Result
        ' Trace: Result(3) yields a Result built from (Nothing, 3) with TypeId
        ' "office.msoautomationsecurity". The number is carried as given, with no range check
        ' here.
        Dim r As New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function

End Class

''' <summary>
''' Another doubled-Type name: the stem is MsoAutoShapeType and the Id is "office.msoautoshapetype".
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IResultType))> _
Public Class OfficeMsoAutoShapeTypeType
    Inherits AbstractOfficeResultType

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoautoshapetype"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Office MsoAutoShapeType"
        End Get
    End Property

    Public Overloads Shared Function Result(ByVal o As Object) As Result
        Dim r As New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    ''' <summary>
    ''' Defers to the base check, the same as the other twelve enum types in this file.
    ''' </summary>
    Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function

End Class

''' <summary>
''' Last enum type in this file; its stem MsoAutoSize has no Type suffix, so the class name ends in
''' a single Type.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IResultType))> _
Public Class OfficeMsoAutoSizeType
    Inherits AbstractOfficeResultType

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoautosize"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Office MsoAutoSize"
        End Get
    End Property

    Public Overloads Shared Function Result(ByVal o As Object) As Result
        ' The value lands in the second constructor slot and is tagged "office.msoautosize" before
        ' the return.
        Dim r As New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function

End Class

End Namespace
