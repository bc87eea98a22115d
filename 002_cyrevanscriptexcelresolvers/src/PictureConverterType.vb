Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported through MEF so the composition container loads it. It supplies xlBMP under the
''' picture converter type group.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlBMPResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' A single action flagged IsConstantMember, because xlBMP always yields the same integer.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The flag passed here reaches ElementResolverAction through the nested class's
        ' constructor, together with the fixed action name "noparam".
        Dim action As New action_noparam(ResolverActionAttributes.IsConstantMember)
        ' _actions is inherited from AbstractExcelResolver. After this call the resolver holds one
        ' action, so the no-argument form is the only form it offers.
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' This is the member name as scripts spell it. The shared Id further down repeats it in lower
    ''' case after the type prefix, so renaming one means editing the other by hand.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlBMP"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' This must match the result type that the nested action passes to its base
            ' constructor, because the resolver and its action describe the same member.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The type name is spelled "Convertor". This property and the action constructor
            ' must both use ExcelXlPictureConvertorTypeType.Id.
            Return ExcelXlPictureConvertorTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' It is shared so the identifier can be read without an instance. TypeId returns this same
    ''' string for an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            ' The prefix "excel.xlpictureconvertortype" plus "." plus the lower-cased Name
            ' "xlbmp". The prefix follows the "Convertor" spelling, not "Converter".
            Return "excel.xlpictureconvertortype.xlbmp"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The same "constant" image key that every fixed member uses.
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Each resolver in this file nests its own class named action_noparam. The names do not clash
    ''' because each one is scoped to its outer class.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject type then result type, in the same order as SubjectTypeIds and
            ' ResultTypeIds above.
            MyBase.New("noparam", attributes, ExcelXlPictureConvertorTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a bare reference without arguments is handled here.
            If accessor.Has0Params Then Return True
            ' Any accessor that carries one or more parameters falls through to here, so a
            ' reference with arguments is declined by this action.
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                          context As ElementContext, accessor As ElementAccessor) As Object
            ' The integer scripts get for xlBMP. The five values in this file are 1, 4, 5, 7
            ' and 8. They are not contiguous, so no value can be inferred from a member's
            ' position.
            Dim res As Result = IntegerType.Result(1)
            ' Storing the Result on the accessor lets the caller read it either from the accessor
            ' or from the return value.
            accessor.result = res
            ' The Result is stored and flagged resolved on the accessor, and that same object
            ' is returned.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


''' <summary>
''' It is exported like xlBMPResolver so the container discovers it too. The layout is identical;
''' only the name, identifier and returned integer differ.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlCGMResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' This is the same single constant action as the other members. If it were not added,
        ' _actions would stay empty and this member would have no action to run.
        Dim action As New action_noparam(ResolverActionAttributes.IsConstantMember)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' This is the script-visible name. The Id below must use this text lower-cased,
            ' "xlcgm".
            Return "xlCGM"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' All five resolvers in this file return this subject type id, which places them under
            ' one type.
            Return ExcelXlPictureConvertorTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The shared prefix, a dot, and "xlcgm". It has to stay distinct from the four other
            ' identifiers in this file.
            Return "excel.xlpictureconvertortype.xlcgm"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' This exposes the shared Id through the instance, so both report the same string.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The arguments are, in order: action name, the attributes passed in, subject type id
            ' and result type id.
            MyBase.New("noparam", attributes, ExcelXlPictureConvertorTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the bare, parameterless reference is accepted.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                          context As ElementContext, accessor As ElementAccessor) As Object
            ' The integer scripts get for xlCGM.
            Dim res As Result = IntegerType.Result(7)
            ' IntegerType.Result wraps 7 as an integer-typed Result before it is stored, so
            ' callers receive a Result rather than a bare Integer.
            accessor.result = res
            accessor.resolved = True
            ' The stored Result is read back from the accessor, so the returned object and
            ' accessor.result are the same instance.
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' This resolver follows the same pattern, with the name xlDRW and the value 4.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDRWResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' The IsConstantMember flag marks this member as yielding a fixed integer, like the other
        ' four.
        Dim action As New action_noparam(ResolverActionAttributes.IsConstantMember)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' If this text changes, the lower-cased suffix in Id must change with it, or the two
            ' will disagree.
            Return "xlDRW"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' This must stay equal to the subject id given in action_noparam's constructor below.
            Return ExcelXlPictureConvertorTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The prefix plus the lower-cased Name, "xldrw".
            Return "excel.xlpictureconvertortype.xldrw"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' This passes the same type ids as SubjectTypeIds and ResultTypeIds, in
            ' subject-then-result order.
            MyBase.New("noparam", attributes, ExcelXlPictureConvertorTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A reference with any parameters gets False, so this action leaves it unresolved.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                          context As ElementContext, accessor As ElementAccessor) As Object
            ' The integer scripts get for xlDRW.
            Dim res As Result = IntegerType.Result(4)
            ' The value 4 is wrapped by IntegerType.Result. It sits between xlBMP's 1 and xlDXF's
            ' 5, but the set has gaps, so the order of the classes says nothing about their
            ' values.
            accessor.result = res
            accessor.resolved = True
            ' accessor.resolved has just been set to True, and the same Result object is returned.
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' This is the xlDXF member. Its structure is unchanged from the classes above, and its returned
''' integer is 5.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDXFResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' This is the one constant action for this member, registered when metadata is
        ' initialised.
        Dim action As New action_noparam(ResolverActionAttributes.IsConstantMember)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' This name, lower-cased to "xldxf", forms the tail of Id.
            Return "xlDXF"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPictureConvertorTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' This must remain unique among the five identifiers. Otherwise two exported resolvers
            ' would report the same TypeId.
            Return "excel.xlpictureconvertortype.xldxf"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' TypeId and the shared Id give the same string, so lookups by either see one
            ' identifier.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPictureConvertorTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a call without parameters is handled. Any other call is declined.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                          context As ElementContext, accessor As ElementAccessor) As Object
            ' The integer scripts get for xlDXF.
            Dim res As Result = IntegerType.Result(5)
            ' This stores the wrapped 5 and then marks the accessor resolved on the following
            ' line.
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


''' <summary>
''' This is the last member of the group, xlEPS, and it returns 8, the largest of the five values.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlEPSResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' There is one action flagged as a constant member, the same as every other resolver in
        ' this file.
        Dim action As New action_noparam(ResolverActionAttributes.IsConstantMember)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' This text lower-cased is "xleps", which must match the suffix of Id.
            Return "xlEPS"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPictureConvertorTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The prefix, a dot, and "xleps".
            Return "excel.xlpictureconvertortype.xleps"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' This is the image key shared by all five resolvers here.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPictureConvertorTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A bare reference returns True. Anything with parameters returns False.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                          context As ElementContext, accessor As ElementAccessor) As Object
            ' The integer scripts get for xlEPS.
            Dim res As Result = IntegerType.Result(8)
            ' IntegerType.Result(8) is held on the accessor as this member's fixed value.
            accessor.result = res
            accessor.resolved = True
            ' The accessor is already flagged resolved, and the same Result is handed back to the
            ' caller.
            Return accessor.result
        End Function
    End Class
End Class
