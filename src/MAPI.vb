''' <summary>
''' Declares the MAPI32 calls that read one property from a MAPI object and free its buffer, plus
''' constants for property types and attachment property tags. It also holds enums for attachment
''' flags and methods, and an SPropValue layout. HrGetOneProp returns through ppProp a pointer to a
''' property value, which SPropValue mirrors. That buffer is then released with MAPIFreeBuffer.
''' </summary>
Friend Class MAPI

    Declare Function HrGetOneProp Lib "MAPI32.DLL" Alias "HrGetOneProp@12" (ByVal pmp As IntPtr, ByVal ulPropTag As Integer, ByRef ppProp As IntPtr) As Integer
    Declare Sub MAPIFreeBuffer Lib "MAPI32.DLL" Alias "MAPIFreeBuffer@4" (ByVal lpBuffer As IntPtr)

#Region " Constants "
    Public Const S_OK = &H0
    ''' <summary>
    ''' ORed into a type code, this marks a multi-valued property.
    ''' </summary>
    Public Const MV_FLAG = &H1000

    'Data Types
    Public Const PT_UNSPECIFIED = 0
    Public Const PT_NULL = 1
    Public Const PT_I2 = 2
    Public Const PT_LONG = 3
    Public Const PT_R4 = 4
    Public Const PT_DOUBLE = 5
    Public Const PT_CURRENCY = 6
    Public Const PT_APPTIME = 7
    Public Const PT_ERROR = 10
    Public Const PT_BOOLEAN = 11
    Public Const PT_OBJECT = 13
    Public Const PT_I8 = 20
    Public Const PT_STRING8 = 30
    Public Const PT_UNICODE = 31
    Public Const PT_SYSTIME = 64
    Public Const PT_CLSID = 72
    Public Const PT_BINARY = 258
    ''' <summary>
    ''' 30 Or &amp;H1000 gives &amp;H101E.
    ''' </summary>
    Public Const PT_MV_TSTRING = (PT_STRING8 Or MV_FLAG)

#End Region ' Constants

#Region " MAPI Tags "
    ''' <summary>
    ''' The low 16 bits give the type: 001E is PT_STRING8, 001F PT_UNICODE, 0003 PT_LONG.
    ''' </summary>
    Public Const PR_ATTACH_CONTENT_ID = &H3712001E
    Public Const PR_ATTACH_CONTENT_ID_W = &H3712001F
    Public Const PR_ATTACH_CONTENT_LOCATION = &H3713001E
    Public Const PR_ATTACH_CONTENT_LOCATION_W = &H3713001F
    Public Const PR_ATTACH_FLAGS = &H37140003
    Public Const PR_ATTACH_METHOD = &H37050003

    ''' <summary>
    ''' These hold the same tag values as above, written as 0x-prefixed hex text.
    ''' </summary>
    Public Const PR_ATTACH_CONTENT_ID_str = "0x3712001E"
    Public Const PR_ATTACH_CONTENT_ID_W_str = "0x3712001F"
    Public Const PR_ATTACH_FLAGS_str = "0x37140003"
    Public Const PR_ATTACH_METHOD_str = "0x37050003"

    Public Const PR_ATTACH_CONTENT_LOCATION_str = "0x3713001E"
    Public Const PR_ATTACH_CONTENT_LOCATION_W_str = "0x3713001F"

#End Region ' MAPI Tags

#Region " Enums "
    ''' <summary>
    ''' Flags lets values combine: 1 Or 4 gives 5, meaning invisible in HTML and rendered in the
    ''' body.
    ''' </summary>
    <Flags()> _
    Enum PrAttachFlags_ENUM
        None = 0
        attInvisibleInHtml = 1
        attInvisibleInRtf = 2
        attRenderedInBody = 4
    End Enum

    ''' <summary>
    ''' These are single codes, not bits, and 3 is not defined.
    ''' </summary>
    Enum PrAttachMethod_ENUM
        afNone = 0
        afByValue = 1
        afByReference = 2
        afByReferenceOnly = 4
        afEmbeddedMessage = 5
        afStorage = 6
    End Enum
#End Region ' Enums

#Region " Structures "

    ''' <summary>
    ''' Tag, then padding, then the 8-byte value union, which is read whole as Long.
    ''' </summary>
    Structure SPropValue
        Public ulPropTag As UInt32
        ''' <summary>
        ''' The 4-byte pad puts Value at offset 8, so the structure is 16 bytes.
        ''' </summary>
        Public dwAlignPad As UInt32
        Public Value As Long
    End Structure


#End Region ' Structures
End Class 'MAPI
