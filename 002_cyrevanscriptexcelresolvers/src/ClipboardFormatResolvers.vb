Imports System.ComponentModel.Composition
Imports UIAOffice
Imports cyrevan.script.common

''' <summary>
''' MEF export for the xlClipboardFormatBIFF12 constant. Every class in this file has this shape and
''' differs only in Name, Id and the integer set in Execute.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlClipboardFormatBIFF12Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One no-argument action, hidden from IntelliSense like every constant in this file.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        '  get xlClipboardFormatBIFF12
        Dim noparam = New action_noparam(ResolverActionAttributes.IntellisenseHidden)
        ' The base class's _actions collection receives exactly one entry here, so this resolver
        ' exposes no action other than action_noparam.
        _actions.Add(noparam)

    End Sub

    ''' <summary>
    ''' Name keeps the mixed casing while Id is a separate literal, so a rename here must be copied
    ''' by hand into the lowercase Id string.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlClipboardFormatBIFF12"
        End Get
    End Property

    ''' <summary>
    ''' A single type id string is returned even though the property name is plural; the nested
    ''' action repeats the same IntegerType.Id.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is the clipboard-format type id, not ExcelType.Id.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlClipboardFormatType.Id
        End Get
    End Property

    ''' <summary>
    ''' The pattern is "excel.xlclipboardformat." plus the lowercased Name. For example,
    ''' xlClipboardFormatBIFF12 gives excel.xlclipboardformat.xlclipboardformatbiff12.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlclipboardformat.xlclipboardformatbiff12"
        End Get
    End Property

    ''' <summary>
    ''' The instance property returns the Shared Id, so code holding only the class and code holding
    ''' an instance read the same string.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property


    ''' <summary>
    ''' Every resolver in this file returns this same "constant" key, so none of these constants can
    ''' be told apart by image key.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Each resolver declares its own nested action_noparam; the simple names match, but
    ''' xlClipboardFormatBIFF12Resolver.action_noparam and
    ''' xlClipboardFormatBIFF2Resolver.action_noparam are distinct types.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        ''' <summary>
        ''' The attributes come from the caller; InitializeMetadata in this class passes
        ''' ResolverActionAttributes.IntellisenseHidden.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The ids passed here repeat SubjectTypeIds and ResultTypeIds. Change them together.
            MyBase.New("noparam", attributes, ExcelXlClipboardFormatType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Returns True only when the accessor has zero parameters. Any call with arguments is
        ''' refused.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The resolver, scope and context arguments are ignored, so the answer depends only on
            ' the accessor's Has0Params flag.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Execute does not call CanHandle itself; any accessor handed to it receives the constant,
        ''' with or without arguments.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 63, while BIFF2 is 18 and BIFF4 is 30. The value cannot be derived from
            ' the number in the name.
            Dim result = IntegerType.Result(63)
            ' The result is written before resolved is set, so once resolved reads True the value
            ' is already on the accessor.
            accessor.result = result
            accessor.resolved = True
            ' The value read back from accessor.result is returned rather than the local, so the
            ' caller and the accessor hold the same reference.
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlClipboardFormatBIFF2, built the same way as the BIFF12 resolver above.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlClipboardFormatBIFF2Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The setup matches BIFF12, but the unqualified action_noparam here binds to this class's own
    ''' nested type.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        '  get xlClipboardFormatBIFF2
        Dim noparam = New action_noparam(ResolverActionAttributes.IntellisenseHidden)
        _actions.Add(noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Only Name carries the upper-case "BIFF2"; the Id spells it "biff2", so Name and Id
            ' must be edited together.
            Return "xlClipboardFormatBIFF2"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlClipboardFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercasing Name and adding the prefix gives this string, for example
            ' xlClipboardFormatBIFF2 becomes excel.xlclipboardformat.xlclipboardformatbiff2.
            Return "excel.xlclipboardformat.xlclipboardformatbiff2"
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

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' These ids must stay equal to this class's SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlClipboardFormatType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Rejects any access that carries arguments.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Worked case: an access with no arguments gives True, and an access with one or more
            ' arguments gives False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Apart from the call to IntegerType.Result, the only effects are the two writes to the
        ''' accessor below.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 18. Scope and context are not used.
            Dim result = IntegerType.Result(18)
            ' A value already stored on accessor.result is replaced on every call, so repeated
            ' calls leave the same integer in place.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlClipboardFormatBIFF3.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlClipboardFormatBIFF3Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        '  get xlClipboardFormatBIFF3
        Dim noparam = New action_noparam(ResolverActionAttributes.IntellisenseHidden)
        ' The object built from this class's own nested action_noparam is the one added, not the
        ' one built in the BIFF2 class.
        _actions.Add(noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlClipboardFormatBIFF3"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Scripts reach this constant through the clipboard-format subject type and not
            ' through the Excel type, as in the other resolvers here.
            Return ExcelXlClipboardFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Worked example: "xlClipboardFormatBIFF3" lowercased is "xlclipboardformatbiff3",
            ' which gives this Id after the "excel.xlclipboardformat." prefix.
            Return "excel.xlclipboardformat.xlclipboardformatbiff3"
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

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is the clipboard-format type and the result is an integer, as declared
            ' by the properties above.
            MyBase.New("noparam", attributes, ExcelXlClipboardFormatType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Only zero-parameter access is handled.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The If/Else returns the same value as accessor.Has0Params, with True for a bare
            ' reference and False otherwise.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 20. It sits between BIFF2 (18) and BIFF4 (30), but the gaps are uneven.
            Dim result = IntegerType.Result(20)
            ' Repeated calls store the same value each time, because no input feeds the result.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlClipboardFormatBIFF4.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlClipboardFormatBIFF4Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        '  get xlClipboardFormatBIFF4
        Dim noparam = New action_noparam(ResolverActionAttributes.IntellisenseHidden)
        ' This line is the only place an action is registered for xlClipboardFormatBIFF4.
        _actions.Add(noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' The digit 4 in the name has no arithmetic link to the value 30 set in Execute.
            Return "xlClipboardFormatBIFF4"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlClipboardFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Changing this string changes TypeId too, because TypeId returns it directly.
            Return "excel.xlclipboardformat.xlclipboardformatbiff4"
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

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The arguments are the action name "noparam", the caller's attributes, the subject
            ' type id and the result type id; every action in this file uses the name "noparam".
            MyBase.New("noparam", attributes, ExcelXlClipboardFormatType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Handles the element only when it is used without arguments.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The parameters other than accessor are unused in this check.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 30. It is set on the accessor, marked resolved, and returned as the same
            ' object.
            Dim result = IntegerType.Result(30)
            ' The result lives on the accessor, so later reads go through accessor.result rather
            ' than back through this method.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlClipboardFormatBIFF, the name without a numeric suffix.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlClipboardFormatBIFFResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        '  get xlClipboardFormatBIFF
        Dim noparam = New action_noparam(ResolverActionAttributes.IntellisenseHidden)
        ' The action set is the same one-element set as in the numbered BIFF resolvers, even
        ' though this Name has no digit.
        _actions.Add(noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' This Name is a leading substring of the BIFF2, BIFF3, BIFF4 and BIFF12 names, so
            ' code that compares names must use the whole string.
            Return "xlClipboardFormatBIFF"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlClipboardFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The Id ends in "biff" with no digit. It must not be confused with the BIFF2, BIFF3,
            ' BIFF4 and BIFF12 ids, which share that prefix.
            Return "excel.xlclipboardformat.xlclipboardformatbiff"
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

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids match SubjectTypeIds and ResultTypeIds above; if one
            ' changes without the other, the action and the resolver declare different types.
            MyBase.New("noparam", attributes, ExcelXlClipboardFormatType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Accepts zero-parameter access only.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the argument count is checked, not the argument values.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 8, lower than every numbered BIFF value in this file.
            Dim result = IntegerType.Result(8)
            ' The accessor is marked resolved just after this write, on the same path as in every
            ' other resolver in this file.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlClipboardFormatBinary.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlClipboardFormatBinaryResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        '  get xlClipboardFormatBinary
        Dim noparam = New action_noparam(ResolverActionAttributes.IntellisenseHidden)
        ' Only this one action is added, with IntellisenseHidden set, as for every other constant
        ' in this file.
        _actions.Add(noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Worked example: lowercasing "xlClipboardFormatBinary" gives
            ' "xlclipboardformatbinary", the last part of the Id below.
            Return "xlClipboardFormatBinary"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlClipboardFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The Id must be unique among the resolvers in this file; its final part, "binary",
            ' differs from "bitmap" in the next class.
            Return "excel.xlclipboardformat.xlclipboardformatbinary"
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

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlClipboardFormatType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Any use with parameters is rejected.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' An access with arguments gets False here, while a bare reference gets True.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 15. No workbook or application state is consulted.
            Dim result = IntegerType.Result(15)
            ' 15 is stored here; the neighbouring values in this file are CGM 13 and
            ' EmbeddedObject 21.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlClipboardFormatBitmap.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlClipboardFormatBitmapResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        '  get xlClipboardFormatBitmap
        Dim noparam = New action_noparam(ResolverActionAttributes.IntellisenseHidden)
        ' The registration is the same as in every other resolver here; only the enclosing class
        ' decides which action_noparam type is created.
        _actions.Add(noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Name and Id differ only in case and prefix, so this text must match the "bitmap"
            ' ending of Id.
            Return "xlClipboardFormatBitmap"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlClipboardFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Both this class and the Binary class have Ids that begin with
            ' "excel.xlclipboardformat.xlclipboardformatbi", so only the full string separates
            ' them.
            Return "excel.xlclipboardformat.xlclipboardformatbitmap"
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

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlClipboardFormatType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Only a bare reference without arguments is handled.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the argument count is checked; the subject and scope play no part.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' 9 is one above the value of xlClipboardFormatBIFF (8) and one below nothing else in this
        ''' file, so the values are not consecutive by name.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 9.
            Dim result = IntegerType.Result(9)
            ' The result goes onto the accessor, and resolved is set on the next line.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlClipboardFormatCGM. In the Id the name appears lowercased as "cgm".
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlClipboardFormatCGMResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        '  get xlClipboardFormatCGM
        Dim noparam = New action_noparam(ResolverActionAttributes.IntellisenseHidden)
        ' The action added here is the only way this resolver answers a request.
        _actions.Add(noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' "CGM" keeps its capitals here, while the Id uses "cgm".
            Return "xlClipboardFormatCGM"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlClipboardFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The string equals the prefix plus the lowercased Name, so a Name change breaks that
            ' match unless the literal is changed too.
            Return "excel.xlclipboardformat.xlclipboardformatcgm"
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

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlClipboardFormatType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Refuses access that passes arguments.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' An access with no arguments gives True; any argument gives False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' 13 is one above DspText (12) in this file; the names give no hint of that order.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 13.
            Dim result = IntegerType.Result(13)
            ' The accessor keeps the integer, and the method returns that same stored value.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlClipboardFormatCSV.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlClipboardFormatCSVResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        '  get xlClipboardFormatCSV
        Dim noparam = New action_noparam(ResolverActionAttributes.IntellisenseHidden)
        ' This resolver, like the others, registers one hidden action and no other.
        _actions.Add(noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Worked example: "xlClipboardFormatCSV" lowercased is "xlclipboardformatcsv", which
            ' matches the end of the Id.
            Return "xlClipboardFormatCSV"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlClipboardFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' TypeId returns this string, so the instance and Shared ids cannot differ.
            Return "excel.xlclipboardformat.xlclipboardformatcsv"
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

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlClipboardFormatType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Handles zero-parameter access only.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The count of arguments is the only input to this check; resolver, scope and context
            ' are not read.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 5. The same integer type id is used for every constant here, so scripts
            ' receive a plain integer.
            Dim result = IntegerType.Result(5)
            ' The result is stored before resolved is set, in the same order as every other
            ' Execute here.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlClipboardFormatDIF.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlClipboardFormatDIFResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        '  get xlClipboardFormatDIF
        Dim noparam = New action_noparam(ResolverActionAttributes.IntellisenseHidden)
        ' One action is registered, and it is hidden from IntelliSense by the attribute passed in.
        _actions.Add(noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Only Name keeps the capital letters "DIF"; the Id below spells it "dif".
            Return "xlClipboardFormatDIF"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlClipboardFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Worked example: lowercasing "xlClipboardFormatDIF" gives "xlclipboardformatdif", and
            ' the prefix completes this Id.
            Return "excel.xlclipboardformat.xlclipboardformatdif"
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

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlClipboardFormatType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Zero arguments are required.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' An access with no arguments gives True; one with arguments gives False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Worked comparison: the values here sorted ascending start 4 (DIF), 5 (CSV), 8 (BIFF), 9
        ''' (Bitmap).
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 4, the smallest clipboard-format value in this file.
            Dim result = IntegerType.Result(4)
            ' The accessor keeps this value, and resolved is set on the next line.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlClipboardFormatDspText. The Id lowercases the whole name to "dsptext".
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlClipboardFormatDspTextResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        '  get xlClipboardFormatDspText
        Dim noparam = New action_noparam(ResolverActionAttributes.IntellisenseHidden)
        ' The hidden flag is set at construction time, here, not later on the action.
        _actions.Add(noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Only Name keeps the mixed casing "DspText"; in the Id the same letters are all
            ' lowercase.
            Return "xlClipboardFormatDspText"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlClipboardFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The whole Name is lowercased, so the capitals D and T inside "DspText" also become
            ' lower case.
            Return "excel.xlclipboardformat.xlclipboardformatdsptext"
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

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlClipboardFormatType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Only accepts access with no parameters.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' True only for access with no arguments; the other parameters are not consulted.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' 12 falls between Bitmap (9) and CGM (13) among the values in this file.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 12.
            Dim result = IntegerType.Result(12)
            ' Each call overwrites accessor.result with the same integer.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlClipboardFormatEmbeddedObject. Do not confuse it with the EmbedSource resolver
''' that follows, whose name is similar.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlClipboardFormatEmbeddedObjectResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        '  get xlClipboardFormatEmbeddedObject
        Dim noparam = New action_noparam(ResolverActionAttributes.IntellisenseHidden)
        ' As elsewhere, the only action added is the nested action_noparam of this class.
        _actions.Add(noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' The Name differs from the EmbedSource Name after "Embed", and Id repeats that
            ' difference in lowercase.
            Return "xlClipboardFormatEmbeddedObject"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlClipboardFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Worked example: "xlClipboardFormatEmbeddedObject" lowercased is
            ' "xlclipboardformatembeddedobject", which appears after the prefix.
            Return "excel.xlclipboardformat.xlclipboardformatembeddedobject"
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

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlClipboardFormatType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Handles the element only when used without arguments.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The decision rests only on accessor.Has0Params.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 21. It is one below EmbedSource (22), so swapping the two classes'
            ' values would pass unnoticed by type checks, since both are integers.
            Dim result = IntegerType.Result(21)
            ' The value is set on the accessor before resolved is marked True, so readers of
            ' resolved also find the result.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlClipboardFormatEmbedSource.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlClipboardFormatEmbedSourceResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        '  get xlClipboardFormatEmbedSource
        Dim noparam = New action_noparam(ResolverActionAttributes.IntellisenseHidden)
        ' This registration is the same as for EmbeddedObject; only the enclosing class decides
        ' which nested action type is created.
        _actions.Add(noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Both this Name and the EmbeddedObject Name begin with "xlClipboardFormatEmbed", so
            ' only the full name tells them apart.
            Return "xlClipboardFormatEmbedSource"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlClipboardFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Worked example: "xlClipboardFormatEmbedSource" lowercased is
            ' "xlclipboardformatembedsource", which appears after the prefix.
            Return "excel.xlclipboardformat.xlclipboardformatembedsource"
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

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlClipboardFormatType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Rejects any access that carries parameters.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Returns True only for a bare reference; any argument gives False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' This value and the one in the EmbeddedObject class are adjacent integers, 22 and 21, so
        ''' a swap between them changes only the number.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 22, the highest in this file after BIFF12 (63).
            Dim result = IntegerType.Result(22)
            ' The stored result is what this method returns, and resolved is set right after so
            ' the accessor reads as done.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
