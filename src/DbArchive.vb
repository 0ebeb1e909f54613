' Declares a Shared-only interop layer over the native DbCSArchive.dll. Most members are DllImport
' declarations with empty bodies, so each call goes straight to the named native entry point, with
' plain Integer handles for connections, documents, buffers, searches, links and BLOBs. A second
' group of public wrappers allocates a fixed-capacity StringBuilder and passes it to a private
' native twin. Each wrapper then turns the Integer result into a .NET String, either by slicing
' the builder to a returned length or by mapping the code to "OK", a message with the code, or the
' text the native side wrote. Several getters take only an index and no connection, so they read
' arrays the native library keeps between calls and are meaningful only after a native call has
' filled that state.
Option Explicit On
Option Strict On

Imports System.Text
Imports System.Runtime.InteropServices

''' <summary>
''' Every member is Shared and the nested types need no instance, so callers always go through the
''' type name and the class itself keeps no state of its own.
''' </summary>
Public Class DbArchive

#Region " Enums "
    ''' <summary>
    ''' The values are distinct powers of two, so they combine with Or and are tested with And; for
    ''' example FF_HIDDEN Or FF_REQUIRED is 6, and 6 And FF_REQUIRED is non-zero while 6 And
    ''' FF_SYSTEM is zero.
    ''' </summary>
    Public Enum FieldFlags
        FF_SYSTEM = 1
        FF_HIDDEN = 2
        FF_REQUIRED = 4
        FF_USE_MINMAX = 8
        ''' <summary>
        ''' The four rating values occupy bits 4 to 7, above the four single-purpose flags, so a
        ''' mask of 16+32+64+128 = 240 selects all of them in one test.
        ''' </summary>
        FF_RATING_1 = 16
        FF_RATING_2 = 32
        FF_RATING_3 = 64
        FF_RATING_4 = 128
    End Enum

    ''' <summary>
    ''' Values run 0 to 13 without gaps, so an Integer outside that range can still be cast to this
    ''' enum but matches no named member and falls through to any Case Else.
    ''' </summary>
    Public Enum FieldTypes
        FT_UNKNOWN = 0
        FT_INTEGER = 1
        FT_INT32 = 2
        FT_INT16 = 3
        FT_INT8 = 4
        FT_BYTE = 5
        FT_WORD = 6
        FT_DWORD = 7
        FT_FLOATING_POINT = 8
        FT_STRING = 9
        FT_DATE = 10
        FT_TIME = 11
        FT_BLOB = 12
        FT_CURRENCY = 13
    End Enum

    ''' <summary>
    ''' PFE_RESUBMIT_DEF (3) equals PFE_UPDATE Or PFE_RESUBMIT_NO_DEF, so these values cannot be
    ''' combined as bit flags and are compared for equality only.
    ''' </summary>
    Public Enum PFEConstants
        PFE_UNKNOWN = 0
        PFE_UPDATE = 1
        PFE_RESUBMIT_NO_DEF = 2
        PFE_RESUBMIT_DEF = 3
    End Enum

    ''' <summary>
    ''' Each value is a single bit, so one flags word can carry several of them; for example a word
    ''' of 12 has DF_VERIFY_WITH_DEF and DF_NO_DBFORM_ON_ADD set and DF_SYSTEM and DF_HIDDEN clear.
    ''' </summary>
    Public Enum documentFlags
        DF_SYSTEM = 1
        DF_HIDDEN = 2
        DF_VERIFY_WITH_DEF = 4   'verify data against DD definitions
        DF_NO_DBFORM_ON_ADD = 8  'don't send dbForm on an add
    End Enum

#End Region

    ''' <summary>
    ''' No EntryPoint is given here, so the method name itself is the exported symbol looked up. No
    ''' CharSet is set on any import, so String arguments are marshalled as ANSI by default.
    ''' failReason is ByRef, so the native side writes its reason code straight into the caller's
    ''' variable.
    ''' </summary>
    <DllImport("DbCSArchive.dll")> _
    Public Shared Function DbCSSIDLogon(ByVal connection As Integer, ByVal sidString As String, ByRef failReason As Integer) As Integer
    End Function

    ''' <summary>
    ''' Nothing in this class checks the returned Integer, so any test for a failed connection has
    ''' to happen at the call site before the value is passed on.
    ''' </summary>
    <DllImport("DbCSArchive.dll", EntryPoint:="DbCSConnect")> _
    Public Shared Function Connect(ByVal serverName As String, ByVal serverPort As Integer) As Integer
    End Function

    <DllImport("DbCSArchive.dll", EntryPoint:="DbCSDisconnect")> _
    Public Shared Sub Disconnect(ByVal connection As Integer)
    End Sub

    ''' <summary>
    ''' The password travels as a plain ANSI String argument, and failReason comes back by reference
    ''' exactly as in DbCSSIDLogon.
    ''' </summary>
    <DllImport("DbCSArchive.dll", EntryPoint:="DbCSLogon")> _
    Public Shared Function Logon(ByVal connection As Integer, ByVal userName As String, ByVal password As String, ByRef failReason As Integer) As Integer
    End Function

    <DllImport("DbCSArchive.dll", EntryPoint:="DbCSLogoff")> _
    Public Shared Function Logoff(ByVal connection As Integer) As Integer
    End Function

    ''' <summary>
    ''' Bound to GetCachedDocumentTypeN rather than a DbCS-prefixed export and takes no connection,
    ''' so it reads state the native library keeps between calls; DbCSGetDocumentTypeN below takes
    ''' the connection explicitly.
    ''' </summary>
    <DllImport("DbCSArchive.dll", EntryPoint:="GetCachedDocumentTypeN")> _
    Public Shared Function GetDocumentTypeN(ByVal n As Integer) As Integer
    End Function

    <DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetDocumentTypeN")> _
    Public Shared Function DbCSGetDocumentTypeN(ByVal connection As Integer, ByVal n As Integer) As Integer
    End Function

    ''' <summary>
    ''' Returns UInteger rather than Integer, so the top bit of the flags word is kept as a positive
    ''' value instead of turning the result negative.
    ''' </summary>
    <DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetDocumentFlags")> _
    Public Shared Function GetDocumentFlags(ByVal docHandle As Integer) As UInteger
    End Function

    <DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetNumDocumentTypes")> _
    Public Shared Function GetDocumentTypeCount(ByVal connection As Integer) As Integer
    End Function

    ''' <summary>
    ''' Handles here are plain Integers with no SafeHandle, Finalize or Dispose, so a handle stays
    ''' held until this is called with it; nothing in this class releases anything automatically.
    ''' </summary>
    <DllImport("DbCSArchive.dll", EntryPoint:="DbCSReleaseDocumentTypeHandle")> _
    Public Shared Sub ReleaseDocumentTypeHandle(ByVal handle As Integer)
    End Sub

    <DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetDocumentBufferSize")> _
    Public Shared Function GetDocumentBufferSize(ByVal docName As String) As Integer
    End Function

    ''' <summary>
    ''' The returned buffer handle is a bare Integer; only an explicit FreeBuffer call gives it
    ''' back, since no wrapper here frees buffers.
    ''' </summary>
    <DllImport("DbCSArchive.dll", EntryPoint:="DbCSCreateBuffer")> _
    Public Shared Function CreateBuffer(ByVal size As Integer) As Integer
    End Function

    <DllImport("DbCSArchive.dll", EntryPoint:="DbCSFreeBuffer")> _
    Public Shared Sub FreeBuffer(ByVal handle As Integer)
    End Sub

    <DllImport("DbCSArchive.dll", EntryPoint:="DbCSSetFieldValueFromString")> _
    Public Shared Function SetFieldValueFromString(ByVal docHandle As Integer, ByVal fieldName As String, ByVal buffer As Integer, ByVal value As String) As Integer
    End Function

    ''' <summary>
    ''' Differs from SetFieldValueFromString only by rowPos, which picks the row inside the buffer
    ''' that receives the value.
    ''' </summary>
    <DllImport("DbCSArchive.dll", EntryPoint:="DbCSSetFieldInSearchBufferFromString")> _
    Public Shared Function SetFieldInSearchBufferFromString(ByVal docHandle As Integer, ByVal fieldName As String, ByVal buffer As Integer, ByVal rowPos As Integer, ByVal value As String) As Integer
    End Function

    <DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetNumFields")> _
    Public Shared Function FieldCount(ByVal docHandle As Integer) As Integer
    End Function

    ''' <summary>
    ''' Private so that callers use GetFieldName, which supplies the StringBuilder; StringBuilder
    ''' parameters marshal in and out by default, so the native characters are copied back into the
    ''' builder after the call.
    ''' </summary>
    <DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetFieldName")> _
    Private Shared Function IGetFieldName(ByVal docHandle As Integer, ByVal fieldPos As Integer, ByVal resultBuf As StringBuilder, ByVal resultSize As Integer) As Integer
    End Function

    ''' <summary>
    ''' Passes the builder's capacity of 128 as the size limit and treats the returned Integer as
    ''' the count of valid characters; for example a return of 9 yields the first 9 characters,
    ''' while 0 or any negative value yields an empty string instead of an error.
    ''' </summary>
    Public Shared Function GetFieldName(ByVal docHandle As Integer, ByVal fieldPos As Integer) As String
        Dim resultBuf As New StringBuilder(128)
        Dim length As Integer = DbArchive.IGetFieldName(docHandle, fieldPos, resultBuf, resultBuf.Capacity)
        If (length > 0) Then
            Return resultBuf.ToString(0, length)
        Else
            Return ""
        End If
    End Function

    <DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetFieldDisplayName")> _
    Private Shared Function IGetFieldDisplayName(ByVal docHandle As Integer, ByVal fieldPos As Integer, ByVal resultBuf As StringBuilder, ByVal resultSize As Integer) As Integer
    End Function

    ''' <summary>
    ''' Same pattern as GetFieldName with the same 128-character buffer: a positive return is a
    ''' character count, anything else gives an empty string.
    ''' </summary>
    Public Shared Function GetFieldDisplayName(ByVal docHandle As Integer, ByVal fieldPos As Integer) As String
        Dim resultBuf As New StringBuilder(128)
        Dim length As Integer = DbArchive.IGetFieldDisplayName(docHandle, fieldPos, resultBuf, resultBuf.Capacity)
        If (length > 0) Then
            Return resultBuf.ToString(0, length)
        Else
            Return ""
        End If
    End Function

    <DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetFieldComment")> _
    Private Shared Function IGetFieldComment(ByVal docHandle As Integer, ByVal fieldPos As Integer, ByVal resultBuf As StringBuilder, ByVal resultSize As Integer) As Integer
    End Function

    ''' <summary>
    ''' Same slicing pattern again; comments longer than 128 characters cannot fit the builder,
    ''' whose capacity is also the limit passed to the native call.
    ''' </summary>
    Public Shared Function GetFieldComment(ByVal docHandle As Integer, ByVal fieldPos As Integer) As String
        Dim resultBuf As New StringBuilder(128)
        Dim length As Integer = DbArchive.IGetFieldComment(docHandle, fieldPos, resultBuf, resultBuf.Capacity)
        If (length > 0) Then
            Return resultBuf.ToString(0, length)
        Else
            Return ""
        End If
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetFieldSize")> _
    Public Shared Function GetFieldSize(ByVal docHandle As Integer, ByVal fieldPos As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetFieldMaxLen")> _
    Public Shared Function GetFieldMaxLen(ByVal docHandle As Integer, ByVal fieldPos As Integer) As Integer
    End Function

    ''' <summary>
    ''' maxLen is an output: the native call writes it into the caller's variable, while the field
    ''' type itself comes back as the return value.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetFieldType")> _
    Public Shared Function GetFieldType(ByVal docHandle As Integer, ByVal fieldPos As Integer, ByRef maxLen As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetDocumentTypeName")> _
    Private Shared Function IGetDocumentTypeName(ByVal docHandle As Integer, ByVal resultBuf As System.Text.StringBuilder, ByVal resultSize As Integer) As Integer
    End Function

    ''' <summary>
    ''' Uses a 128-character builder, while GetDocumentTypeDisplayName below uses 1024, so display
    ''' names have far more room than type names.
    ''' </summary>
    Public Shared Function GetDocumentTypeName(ByVal docHandle As Integer) As String
        Dim resultBuf As New System.Text.StringBuilder(128)
        Dim length As Integer = IGetDocumentTypeName(docHandle, resultBuf, resultBuf.Capacity)
        If (length > 0) Then
            Return resultBuf.ToString(0, length)
        Else
            Return ""
        End If
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetDocumentTypeDisplayName")> _
    Private Shared Function IGetDocumentTypeDisplayName(ByVal docHandle As Integer, ByVal resultBuf As System.Text.StringBuilder, ByVal resultSize As Integer) As Integer
    End Function

    ''' <summary>
    ''' The 1024 capacity is passed as the size limit; a returned length of 0 or less gives an empty
    ''' string.
    ''' </summary>
    Public Shared Function GetDocumentTypeDisplayName(ByVal docHandle As Integer) As String
        Dim resultBuf As New System.Text.StringBuilder(1024)
        Dim length As Integer = IGetDocumentTypeDisplayName(docHandle, resultBuf, resultBuf.Capacity)
        If (length > 0) Then
            Return resultBuf.ToString(0, length)
        Else
            Return ""
        End If
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSInitSearchRequestOperation")> _
    Public Shared Sub InitSearchRequestOperation(ByVal searchBuf As Integer)
    End Sub

    ''' <summary>
    ''' The Int, Float and String variants share the same first five parameters and differ only in
    ''' the Type of value, so overload choice is made by name rather than by argument type.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSAddIntSearchRequestOperation")> _
    Public Shared Function AddIntSearchRequestOperation(ByVal docHandle As Integer, ByVal searchBuf As Integer, ByVal bufLen As Integer, ByVal fieldPos As Integer, ByVal op As Integer, ByVal value As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSAddFloatSearchRequestOperation")> _
    Public Shared Function AddFloatSearchRequestOperation(ByVal docHandle As Integer, ByVal searchBuf As Integer, ByVal bufLen As Integer, ByVal fieldPos As Integer, ByVal op As Integer, ByVal value As Double) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSAddStringSearchRequestOperation")> _
    Public Shared Function AddStringSearchRequestOperation(ByVal docHandle As Integer, ByVal searchBuf As Integer, ByVal bufLen As Integer, ByVal fieldPos As Integer, ByVal op As Integer, ByVal value As String) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSCreateSearch")> _
    Public Shared Function CreateSearch(ByVal connection As Integer, ByVal docName As String, ByVal bufLen As Integer, ByVal fieldPos As Integer, ByVal op As Integer, ByVal searchRequestBuf As Integer) As Integer
    End Function

    ''' <summary>
    ''' Same arguments as CreateSearch plus rowCount, which the native call writes back by
    ''' reference.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSCreateSearch2")> _
    Public Shared Function CreateSearch2(ByVal connection As Integer, ByVal docName As String, ByVal bufLen As Integer, ByVal fieldPos As Integer, ByVal op As Integer, ByVal searchRequestBuf As Integer, ByRef rowCount As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSEndSearch")> _
    Public Shared Function EndSearch(ByVal connection As Integer, ByVal searchHandle As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetNumSearchRows")> _
    Public Shared Function GetSearchRowCount(ByVal connection As Integer, ByVal searchHandle As Integer) As Integer
    End Function

    ''' <summary>
    ''' min and max are passed through unchecked; no wrapper here validates the range or its order.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetSearchRows")> _
    Public Shared Function GetSearchRows(ByVal connection As Integer, ByVal searchHandle As Integer, ByVal min As Integer, ByVal max As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetIntField")> _
    Public Shared Function GetIntField(ByVal docHandle As Integer, ByVal fieldPos As Integer, ByVal rowBuffer As Integer, ByVal rowPos As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetStringField")> _
    Private Shared Function IGetStringField(ByVal docHandle As Integer, ByVal fieldPos As Integer, ByVal rowBuffer As Integer, ByVal rowPos As Integer, ByVal result As StringBuilder, ByVal maxLen As Integer) As Integer
    End Function

    ''' <summary>
    ''' Uses the largest slicing buffer in this class, 2048 characters, passed as maxLen; a return
    ''' of 0 or less gives an empty string, so an empty field and a failed read look the same to the
    ''' caller.
    ''' </summary>
    Public Shared Function GetStringField(ByVal docHandle As Integer, ByVal fieldPos As Integer, ByVal rowBuffer As Integer, ByVal rowPos As Integer) As String
        Dim resultBuf As New StringBuilder(2048)
        Dim length As Integer = DbArchive.IGetStringField(docHandle, fieldPos, rowBuffer, rowPos, resultBuf, resultBuf.Capacity)
        If (length > 0) Then
            Return resultBuf.ToString(0, length)
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Returns an Integer rather than a Boolean, so callers compare it themselves; no wrapper here
    ''' converts it.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSIsRowDeleted")> _
    Public Shared Function IsRowDeleted(ByVal docHandle As Integer, ByVal rowBuffer As Integer, ByVal rowPos As Integer) As Integer
    End Function

    ''' <summary>
    ''' Parameters are ordered day, month, year; all three are Integers, so a year-first call
    ''' compiles silently with the values swapped.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetDirectDate")> _
    Public Shared Function GetDirectDate(ByVal day As Integer, ByVal month As Integer, ByVal year As Integer) As Integer
    End Function

    ''' <summary>
    ''' localName is a String path handed to the native side; what happens at that path is decided
    ''' entirely by the native call.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetBLOB")> _
    Public Shared Function GetBLOB(ByVal connection As Integer, ByVal BLOBHandle As Integer, ByVal localName As String) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetBLOBPage")> _
    Public Shared Function GetBLOBPage(ByVal connection As Integer, ByVal BLOBHandle As Integer, ByVal localName As String, ByVal pgNo As Integer, ByVal pgType As Integer) As Integer
    End Function


    ''' <summary>
    ''' Bound to the unprefixed exports CreateLinkSearch and CreateCompactLinkSearch, while the
    ''' matching end and count calls use DbCS-prefixed exports.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="CreateLinkSearch")> _
    Public Shared Function CreateLinkSearch(ByVal connection As Integer, ByVal docName As String) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="CreateCompactLinkSearch")> _
    Public Shared Function CreateCompactLinkSearch(ByVal connection As Integer, ByVal docName As String, ByRef rowCount As Integer) As Integer
    End Function


    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSEndLinkSearch")> _
    Public Shared Function EndLinkSearch(ByVal connection As Integer, ByVal searchHandle As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetNumLinks")> _
    Public Shared Function GetLinkCount(ByVal connection As Integer, ByVal searchHandle As Integer) As Integer
    End Function

    ''' <summary>
    ''' linkCount is written back by reference alongside the Integer return value.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetLinks")> _
    Public Shared Function GetLinks(ByVal connection As Integer, ByVal searchHandle As Integer, ByRef linkCount As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetLinkNDestTable")> _
    Private Shared Function IGetLinkNDestTable(ByVal linkBuffer As Integer, ByVal n As Integer, ByVal result As StringBuilder, ByVal resultLen As Integer) As Integer
    End Function
    ''' <summary>
    ''' Same slicing pattern with a 256-character buffer shared by the destination-table and
    ''' description getters.
    ''' </summary>
    Public Shared Function GetLinkNDestTable(ByVal linkBuffer As Integer, ByVal n As Integer) As String
        Dim resultBuf As New StringBuilder(256)
        Dim length As Integer = IGetLinkNDestTable(linkBuffer, n, resultBuf, resultBuf.Capacity)
        If (length > 0) Then
            Return resultBuf.ToString(0, length)
        Else
            Return ""
        End If
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetLinkNDescription")> _
    Private Shared Function IGetLinkNDescription(ByVal linkBuffer As Integer, ByVal n As Integer, ByVal result As StringBuilder, ByVal resultLen As Integer) As Integer
    End Function
    Public Shared Function GetLinkNDescription(ByVal linkBuffer As Integer, ByVal n As Integer) As String
        Dim resultBuf As New StringBuilder(256)
        Dim length As Integer = IGetLinkNDescription(linkBuffer, n, resultBuf, resultBuf.Capacity)
        If (length > 0) Then
            Return resultBuf.ToString(0, length)
        Else
            Return ""
        End If
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetLinkNSrcField")> _
    Public Shared Function GetLinkNSrcField(ByVal linkBuffer As Integer, ByVal n As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetLinkNDestField")> _
    Public Shared Function GetLinkNDestField(ByVal linkBuffer As Integer, ByVal n As Integer) As Integer
    End Function

    ''' <summary>
    ''' As with the other release calls, the link buffer handle stays held until this is called
    ''' explicitly.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSReleaseLinkHandle")> _
    Public Shared Sub ReleaseLinkHandle(ByVal linkBuffer As Integer)
    End Sub

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSConvertBLOB")> _
    Public Shared Function ConvertBLOB(ByVal connection As Integer, ByVal BLOBHandle As Integer, ByVal typeWanted As Integer, ByVal rotation As Integer) As Integer
    End Function

    ''' <summary>
    ''' Seven of the nine arguments after the handles are Strings in a fixed order, so a swapped
    ''' contactName and company, for example, compiles without complaint.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSFaxBLOB")> _
    Public Shared Function FaxBLOB(ByVal connection As Integer, ByVal BLOBHandle As Integer, ByVal contactName As String, ByVal contactAddress As String, ByVal company As String, ByVal subject As String, ByVal message As String, ByVal rotation As Integer, ByVal username As String) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSEmailBLOB")> _
    Public Shared Function EmailBLOB(ByVal connection As Integer, ByVal BLOBHandle As Integer, ByVal contactAddress As String, ByVal subject As String, ByVal message As String) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSUnpackDLContainer")> _
    Public Shared Function UnpackDLContainer(ByVal connection As Integer, ByVal BLOBHandle As Integer, ByVal localName As String) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetBLOBType")> _
    Public Shared Function GetBLOBType(ByVal connection As Integer, ByVal BLOBHandle As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetContainerEntryCount")> _
    Public Shared Function GetContainerEntryCount(ByVal connection As Integer, ByVal BLOBHandle As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetContainerEntryHandle")> _
    Public Shared Function GetContainerEntryHandle(ByVal connection As Integer, ByVal BLOBHandle As Integer, ByVal pgNo As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetConvertedBLOBPage")> _
    Public Shared Function GetConvertedBLOBPage(ByVal connection As Integer, ByVal BLOBHandle As Integer, ByVal localName As String, ByVal pgNo As Integer, ByVal pgType As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetContainerEntry")> _
    Public Shared Function GetContainerEntry(ByVal connection As Integer, ByVal BLOBHandle As Integer, ByVal localName As String, ByVal pgNo As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSLookup")> _
    Public Shared Function Lookup(ByVal connection As Integer, ByVal resultFile As String, ByVal tagBuffer As String, ByVal cmd As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetLogonToken")> _
    Public Shared Function GetLogonToken(ByVal connection As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSSetLogonToken")> _
    Public Shared Function SetLogonToken(ByVal connection As Integer, ByVal uid As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSDeleteSearchRow")> _
    Public Shared Function DeleteSearchRow(ByVal connection As Integer, ByVal docHandle As Integer, ByVal rowBuffer As Integer, ByVal rowPos As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSUpdateRow")> _
    Public Shared Function UpdateRow(ByVal connection As Integer, ByVal docHandle As Integer, ByVal rowBuffer As Integer, ByVal rowPos As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSExportDocumentToCSV")> _
    Public Shared Function ExportDocumentToCSV(ByVal connection As Integer, ByVal docName As String, ByVal csvFileName As String, ByVal includeHeader As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSImportDocumentToCSV")> _
    Public Shared Function ImportDocumentToCSV(ByVal connection As Integer, ByVal docName As String, ByVal csvFileName As String, ByVal hasHeader As Integer) As Integer
    End Function

    ''' <summary>
    ''' All eighteen arguments are positional and most are Integers, so swapping a pair such as
    ''' width and height or backColour and foreColour compiles silently; named arguments at call
    ''' sites make the order visible.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSAddAnnotation")> _
    Public Shared Function AddAnnotation(ByVal connection As Integer, ByVal archUser As String, ByVal archDate As Integer, ByVal BLOBHandle As Integer, ByVal type As Integer, ByVal pgNo As Integer, ByVal value As String, ByVal extraInfo As Integer, ByVal xPos As Integer, ByVal yPos As Integer, ByVal width As Integer, ByVal height As Integer, ByVal backColour As Integer, ByVal foreColour As Integer, ByVal secsSinceMidnight As Integer, ByVal fontName As String, ByVal fontSize As Integer, ByVal attributes As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSFindAnnotationsForBLOB")> _
    Public Shared Function FindAnnotationsForBLOB(ByVal connection As Integer, ByVal BLOBHandle As Integer) As Integer
    End Function

    ''' <summary>
    ''' Takes no connection, so it acts on the native library's per-process document state.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSFreeDocumentCache")> _
    Public Shared Function FreeDocumentCache() As Integer
    End Function


    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSPutToImportExport")> _
    Public Shared Function PutToImportExport(ByVal connection As Integer, ByVal IEName As String, ByVal localName As String) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetFromImportExport")> _
    Public Shared Function GetFromImportExport(ByVal connection As Integer, ByVal IEName As String, ByVal localName As String) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSDeleteImportExport")> _
    Public Shared Function DeleteFromImportExport(ByVal connection As Integer, ByVal IEName As String) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSListImportExport")> _
    Public Shared Function ListImportExport(ByVal connection As Integer, ByVal listName As String) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetLog")> _
    Public Shared Function GetLog(ByVal connection As Integer, ByVal logType As Integer, ByVal localName As String) As Integer
    End Function

    ''' <summary>
    ''' type, fileID and maxSlots are all outputs written back by reference; logName is the only
    ''' input besides the return code.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetLogProperties")> _
    Public Shared Function GetLogProperties(ByVal logName As String, ByRef type As Integer, ByRef fileID As Integer, ByRef maxSlots As Integer) As Integer
    End Function

    ''' <summary>
    ''' The user and msg builders come with ByRef length variables, so each length goes in and comes
    ''' back through the same variable; GetLogEntryN shows how they are used.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetLogEntryN")> _
    Private Shared Function IGetLogEntryN(ByVal logName As String, ByVal n As Integer, ByRef ID As Integer, ByRef type As Integer, ByRef sysErr As Integer, ByVal user As StringBuilder, ByRef userLen As Integer, ByRef ip As Integer, ByRef port As Integer, ByRef linkID As Integer, ByRef linkFile As Integer, ByRef BLOBHandle As Integer, _
        ByVal msg As StringBuilder, ByRef msgLen As Integer) As Integer
    End Function

    ''' <summary>
    ''' tagBuffer is ByRef here, unlike the ByVal tagBuffer of Lookup, so the marshaller can hand
    ''' back a new native string that replaces the caller's variable after the call.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSServerValidate")> _
    Public Shared Function ServerValidate(ByVal connection As Integer, ByVal resultFile As String, ByRef tagBuffer As String, ByVal useAddDoc As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSCreateFTSSearch")> _
    Public Shared Function CreateFTSSearch(ByVal connection As Integer, ByVal docName As String, ByVal searchValues As String) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSCreateCompoundSearch")> _
    Public Shared Function CreateCompoundSearch(ByVal connection As Integer, ByVal docName As String, ByVal searchValues As String, ByVal searchRequestBuf As Integer) As Integer
    End Function

    ''' <summary>
    ''' ClearBLOBArray and AddBLOBToArray take no connection, so the list they manage lives in the
    ''' native library between calls.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="ClearBLOBArray")> _
    Public Shared Sub ClearBLOBArray()
    End Sub

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="AddBLOBToArray")> _
    Public Shared Function AddBLOBToArray(ByVal BLOBHandle As Integer) As Integer
    End Function

    ''' <summary>
    ''' failStr gets no size argument; the wrapper's 1024-character builder is the space provided.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSEmailMultipleBLOB")> _
    Private Shared Function IEMailMultipleBLOB(ByVal connection As Integer, ByVal address As String, ByVal subject As String, ByVal msg As String, ByVal failStr As StringBuilder) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSFaxMultipleBLOB")> _
    Private Shared Function IFaxMultipleBLOB(ByVal connection As Integer, ByVal params As String, ByVal msg As String, ByVal failStr As StringBuilder) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSUpdatePassword")> _
    Public Shared Function UpdatePassword(ByVal connection As Integer, ByVal oldPW As String, ByVal newPW As String) As Integer
    End Function

    ''' <summary>
    ''' No buffer size is passed; GetFailedEntries allocates 1024 characters for the text.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetFailedEntries")> _
    Private Shared Function IGetFailedEntries(ByVal connection As Integer, ByVal startUID As Integer, ByVal maxResults As Integer, ByVal failStr As StringBuilder) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetFailedEntryMessages")> _
    Private Shared Function IGetFailedEntryMessages(ByVal connection As Integer, ByVal maxResults As Integer, ByVal failStr As StringBuilder) As Integer
    End Function

    ''' <summary>
    ''' buf is filled by reference for entry n; like the other count and index getters below, it
    ''' takes no connection and reads native-held state.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="GetFailedEntryN")> _
    Public Shared Function GetFailedEntryN(ByVal n As Integer, ByRef buf As FailedEntry) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="GetFailedEntryCount")> _
    Public Shared Function GetFailedEntryCount() As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="GetFailedEntryMessageCount")> _
    Public Shared Function GetFailedEntryMessageCount() As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="GetFailedEntryMessageN")> _
    Public Shared Function GetFailedEntryMessageN(ByVal n As Integer, ByRef buf As FailedEntry) As Integer
    End Function

    ''' <summary>
    ''' reference is a UInteger, the same Type used for FEUID values in the wrappers below.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="GetFailedEntryReferenceCount")> _
    Public Shared Function GetFailedEntryReferenceCount(ByVal reference As UInteger) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="GetFailedEntryReferenceN")> _
    Public Shared Function GetFailedEntryReferenceN(ByVal reference As UInteger, ByVal n As Integer, ByRef buf As FailedEntry) As Integer
    End Function

    'Date conversion function
    Public Shared Function ConvDate(ByVal ttDate As UInteger) As Date
        ' Widening to Long first makes the multiplication below 64-bit, so even the largest
        ' UInteger input times 10,000,000 cannot overflow.
        Dim t As Long = ttDate
        ' One second is 10,000,000 ticks of 100 ns, and the added constant is the FILETIME tick
        ' count at the Unix epoch, so ttDate is read as whole seconds since that epoch; for
        ' example ttDate 0 gives the epoch itself and 86400 gives exactly one day later.
        Dim time As Long = 10000000 * t + 116444736000000000
        ' FromFileTimeUtc returns a Date whose Kind is Utc, so any conversion to local time is
        ' left to the caller.
        Return Date.FromFileTimeUtc(time)
    End Function

#Region "CRM interface"

    ''' <summary>
    ''' Maps the native code three ways: positive returns the builder text, negative returns a
    ''' message with the code, and zero returns "OK"; for example a result of -3 becomes "Failed
    ''' with return code -3".
    ''' </summary>
    Public Shared Function GetFailedEntries(ByVal connection As Integer, ByVal startUID As Integer, ByVal maxResults As Integer) As String
        Dim failStr As New StringBuilder(1024)
        Dim result As Integer = IGetFailedEntries(connection, startUID, maxResults, failStr)
        If result > 0 Then
            Return failStr.ToString()
        ElseIf result < 0 Then
            Return "Failed with return code " & result
        End If

        ' Reached only when the native result is exactly zero.
        Return "OK"
    End Function

    ''' <summary>
    ''' Same three-way mapping as GetFailedEntries, without a starting UID.
    ''' </summary>
    Public Shared Function GetFailedEntryMessages(ByVal connection As Integer, ByVal maxResults As Integer) As String
        Dim failStr As New StringBuilder(1024)
        Dim result As Integer = IGetFailedEntryMessages(connection, maxResults, failStr)
        If result > 0 Then
            Return failStr.ToString()
        ElseIf result < 0 Then
            Return "Failed with return code " & result
        End If

        Return "OK"
    End Function


#End Region

#Region "CRMTagOps"

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetFETagsForFEUID")> _
    Private Shared Function IGetFETagsForFEUID(ByVal connection As Integer, ByVal FEUID As UInteger, ByVal failStr As StringBuilder) As Integer
    End Function

    ''' <summary>
    ''' These getters take only an index n, so they read the tag array the native library keeps
    ''' between calls rather than asking the server.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="GetFETagArrayCount")> _
    Public Shared Function GetFETagArrayCount() As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="GetFETagArrayFEUID")> _
    Public Shared Function GetFETagArrayFEUID(ByVal n As Integer) As UInteger
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="GetFETagArrayPrePos")> _
    Public Shared Function GetFETagArrayPrePos(ByVal n As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="GetFETagArrayPostPos")> _
    Public Shared Function GetFETagArrayPostPos(ByVal n As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="GetFETagArrayTagBufSize")> _
    Public Shared Function GetFETagArrayTagBufSize(ByVal n As Integer) As Integer
    End Function

    ''' <summary>
    ''' No size argument; GetFETagArrayTagBuf sizes the builder from GetFETagArrayTagBufSize before
    ''' calling this.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="GetFETagArrayTagBuf")> _
    Private Shared Function IGetFETagArrayTagBuf(ByVal n As Integer, ByVal buf As StringBuilder) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="GetFETagArrayTableName")> _
    Private Shared Function IGetFETagArrayTableName(ByVal n As Integer, ByVal buf As StringBuilder, ByVal bufSize As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="GetFETagArrayFieldList")> _
    Private Shared Function IGetFETagArrayFieldList(ByVal n As Integer, ByVal buf As StringBuilder, ByVal bufSize As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="GetFETagArrayFieldValue")> _
    Private Shared Function IGetFETagArrayFieldValue(ByVal n As Integer, ByVal fieldName As String, ByVal buf As StringBuilder, ByVal bufSize As Integer) As Integer
    End Function

    ''' <summary>
    ''' rfs is a raw Int32 value handed to the native side unchanged; TestFieldValid passes it
    ''' straight through.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="TestFieldValid")> _
    Private Shared Function ITestFieldValid(ByVal rfs As Integer, ByVal n As Integer, ByVal fieldValue As String, ByVal buf As StringBuilder) As Integer
    End Function


    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSFELookup")> _
    Private Shared Function IFELookup(ByVal connection As Integer, ByVal tagList As String, ByVal tagArrayPos As Integer, ByVal errBuf As StringBuilder) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSFELockEntry")> _
   Private Shared Function IFELockEntry(ByVal connection As Integer, ByVal FEUID As UInteger, ByVal errBuf As StringBuilder) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSFEUnlockEntry")> _
    Private Shared Function IFEUnlockEntry(ByVal connection As Integer, ByVal FEUID As UInteger, ByVal forceUnlock As Integer, ByVal errBuf As StringBuilder) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSProcessFailedEntry")> _
    Private Shared Function IProcessFailedEntry(ByVal connection As Integer, ByVal FEUID As UInteger, ByVal prePos As Integer, ByVal postPos As Integer, ByVal cmd As Integer, ByVal tagBuf As String, ByVal errBuf As StringBuilder) As Integer
    End Function
    ''' <summary>
    ''' posArray is a ByRef Integer, so passing one array element gives the native side the address
    ''' of that element; arrayCount says how many consecutive Integers it reads from there.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSFEDeleteMessages")> _
    Private Shared Function IDeleteFEMessages(ByVal connection As Integer, ByRef posArray As Integer, ByVal arrayCount As Integer, ByVal errBuf As StringBuilder) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSDeleteFailedEntry")> _
    Private Shared Function IDeleteFailedEntry(ByVal connection As Integer, ByVal FEUID As UInteger, ByVal prePos As Integer, ByVal postPos As Integer, ByVal errBuf As StringBuilder) As Integer
    End Function

#End Region


#Region "Misc"

    ''' <summary>
    ''' Returns the version as a bare Integer; nothing here decodes it.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSServerVersion")> _
    Public Shared Function GetServerVersion(ByVal connection As Integer) As Integer
    End Function

    ''' <summary>
    ''' rowCount and deletedCount are outputs written back by reference; errBuf carries any text
    ''' message.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetFailedEntryTableStats")> _
    Private Shared Function IGetFailedEntryTableStats(ByVal connection As Integer, ByRef rowCount As Integer, ByRef deletedCount As Integer, ByVal errBuf As Text.StringBuilder) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSCompactFailedEntryTable")> _
    Public Shared Function CompactFailedEntryTable(ByVal connection As Integer) As Integer
    End Function

#End Region

#Region "ZALBEREN Data Management"

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSAddBLOBMimeType")> _
    Private Shared Function IAddBLOBMimeType(ByVal connection As Integer, ByVal mimeType As String, ByVal extension As String, ByVal errBuf As Text.StringBuilder) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSHideBLOBMimeType")> _
    Private Shared Function IHideBLOBMimeType(ByVal connection As Integer, ByVal BLOBType As UInteger, ByVal hidden As Integer, ByVal errBuf As Text.StringBuilder) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetBLOBTypeFromName")> _
    Private Shared Function IGetBLOBTypeFromName(ByVal connection As Integer, ByVal BLOBTypeName As String, ByVal errBuf As Text.StringBuilder) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSGetBLOBMimeArray")> _
    Private Shared Function IGetBLOBMimeArray(ByVal connection As Integer, ByVal errBuf As Text.StringBuilder) As Integer
    End Function

    ''' <summary>
    ''' Like the GetBMS getters below, it takes no connection and reads the MIME array the native
    ''' library holds between calls.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="GetBLOBMimeArrayCount")> _
    Public Shared Function GetBLOBMimeArrayCount() As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="GetBMSHidden")> _
    Public Shared Function GetBMSHidden(ByVal index As Integer) As Integer
    End Function

    ''' <summary>
    ''' Returns UInteger, the same Type that HideBLOBMimeType and UpdateBLOBMimeType take for
    ''' BLOBType.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="GetBMSBLOBType")> _
    Public Shared Function GetBMSBLOBType(ByVal index As Integer) As UInteger
    End Function

    ''' <summary>
    ''' Neither this nor IGetBMSMimeType receives a size; the wrappers allocate 1024 characters.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="GetBMSExtension")> _
    Private Shared Function IGetBMSExtension(ByVal index As Integer, ByVal extension As Text.StringBuilder) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="GetBMSMimeType")> _
    Private Shared Function IGetBMSMimeType(ByVal index As Integer, ByVal mimeType As Text.StringBuilder) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("DbCSArchive.dll", EntryPoint:="DbCSUpdateBLOBMimeType")> _
    Private Shared Function IUpdateBLOBMimeType(ByVal connection As Integer, ByVal BLOBType As UInteger, ByVal mimeType As String, ByVal extension As String, ByVal errBuf As Text.StringBuilder) As Integer
    End Function

#End Region

#Region "ELogEntry Structure"
    ''' <summary>
    ''' Its fields are filled by GetLogEntryN; since that method passes the fields ByRef into the
    ''' native call, the structure itself must reach it ByRef for the writes to land in the caller's
    ''' copy.
    ''' </summary>
    Structure ELogEntry
        Dim ID As Integer
        Dim type As Integer
        Dim sysErr As Integer
        ''' <summary>
        ''' user and msg are set only after a successful call; on failure they keep their earlier
        ''' values.
        ''' </summary>
        Dim user As String
        Dim ip As Integer
        Dim port As Integer
        Dim linkID As Integer
        Dim linkFile As Integer
        Dim BLOB As Integer
        Dim msg As String
    End Structure

#End Region
#Region "String Functions for Cmd Line/Direct Calls"
    ' Function GetLogEntryN  - Retrieves an entry from the specified log file ====
    ' Returns True and fills the entry if found, False otherwise ==================
    Public Shared Function GetLogEntryN(ByVal logName As String, ByVal n As Integer, ByRef ee As ELogEntry) As Boolean

        ' The 32 and 1000 capacities are repeated as the initial lengths below, so changing a
        ' builder size means changing its matching length too.
        Dim user As New StringBuilder(32)
        Dim msg As New StringBuilder(1000)
        ' The lengths start at the builder capacities and are passed ByRef; after the call their
        ' new values are used as the character counts to keep.
        Dim userLen As Integer = 32
        Dim msgLen As Integer = 1000
        ' The numeric fields of ee are passed directly, so the native side writes into them even
        ' if it then returns a negative result.
        Dim result As Integer = IGetLogEntryN(logName, n, ee.ID, ee.type, ee.sysErr, user, userLen, ee.ip, ee.port, ee.linkID, ee.linkFile, ee.BLOB, msg, _
        msgLen)

        ' Only a negative result counts as failure; zero or positive continues, and the numeric
        ' fields are not reset when False is returned.
        If result < 0 Then
            Return False
        End If
        ' Slices each builder to the length the native call reported; for example a returned
        ' userLen of 5 keeps the first 5 characters of user.
        ee.user = user.ToString(0, userLen)
        ee.msg = msg.ToString(0, msgLen)
        Return True

    End Function

    '------------------------------------------------------------------------------
    ' Function EmailMultipleBLOB 
    ' Returns the string to be appended to the original email message if a BLOB failed (or blank if succeeded)
    ' This functions is like EmailBLOB except that tags can be put in the email, the email is BLOBLess and
    ' is sent after any previously added BLOBS have been sent.
    Public Shared Function EmailMultipleBLOB(ByVal connection As Integer, _
                                             ByVal address As String, _
                                             ByVal subject As String, _
                                             ByVal msg As String) As String
        ' Only a negative result is a failure; zero or positive returns an empty string. The
        ' failure text is returned whole rather than sliced to a length.
        Dim failStr As New System.Text.StringBuilder(1024)
        Dim result As Integer = DbArchive.IEMailMultipleBLOB(connection, address, subject, msg, failStr)
        If result < 0 Then
            Return failStr.ToString
        Else
            Return ""
        End If
    End Function

    '------------------------------------------------------------------------------
    ' Function FaxMultipleBLOB 
    ' Returns the string to be appended to the original email message if a BLOB failed (or blank if succeeded)
    ' This functions is like FaxBLOB except that tags can be put in the email, the email is BLOBLess and
    ' is sent after any previously added BLOBS have been sent.
    Public Shared Function FaxMultipleBLOB(ByVal connection As Integer, _
                                             ByVal Params As String, _
                                             ByVal msg As String) As String
        ' Same mapping as EmailMultipleBLOB: negative gives the builder text, anything else an
        ' empty string.
        Dim failStr As New StringBuilder(1024)
        Dim result As Integer = IFaxMultipleBLOB(connection, Params, msg, failStr)
        If result < 0 Then
            Return failStr.ToString
        Else
            Return ""
        End If
    End Function
#End Region

#Region "FETagOps"

    '------------------------------------------------------------------------------
    ' Function GetFETagsForFEUID
    ' Returns "OK" (in C++ OK) if: a) at least one tag is added successfully; b) no tags
    ' are found that apply to the current FEUID (and a warning is logged); c) failure
    ' times are set but no tag addition is needed, or d) the calling table specified in
    ' the corresponding FEUID row is not present on the server in which case the fail
    ' count for that processing unit is set to (m_rcUnavailable - 1) 
    ' A return value less than 0 indicates a serious failure.
    Public Shared Function GetFETagsForFEUID(ByVal connection As Integer, ByVal FEUID As UInteger) As String
        
        ' The 1024-character builder is the only space the native call gets for its message, since
        ' no size is passed.
        Dim failStr As New StringBuilder(1024)
        
        Dim result As Integer = IGetFETagsForFEUID(connection, FEUID, failStr)
        ' A positive result returns the native text instead of "OK", so a caller comparing against
        ' "OK" sees it as a message; for example -4 becomes "Failed with return code -4".
        If result > 0 Then
            Return failStr.ToString()
        ElseIf result < 0 Then
            Return "Failed with return code " & result
        End If
        Return "OK"
        

    End Function

    ''' <summary>
    ''' Sizes the result buffer from the native tag-buffer size for the same index n before reading
    ''' it, so both calls must refer to the same entry of the native array.
    ''' </summary>
    Public Shared Function GetFETagArrayTagBuf(ByVal n As Integer) As String
        
        ' A size below 1 returns an empty string before any read; otherwise the builder gets that
        ' size plus 10, for example 200 gives a capacity of 210.
        Dim bufSize As Integer = GetFETagArrayTagBufSize(n)
        If bufSize < 1 Then
            Return ""
        End If

        ' This needs to be bigger than the base size because the SQL queries are stored
        ' in it.

        Dim buf As New StringBuilder((bufSize + 10))

        ' The native call receives no length, so the builder capacity is the only bound; a
        ' positive result returns the whole text and anything else an empty string.
        Dim resSize As Integer = IGetFETagArrayTagBuf(n, buf)
        If resSize > 0 Then
            Return buf.ToString()
        Else
            Return ""
        End If
        
    End Function

    ''' <summary>
    ''' The 128 capacity and the 128 limit passed to the native call are separate literals, so
    ''' changing one means changing the other.
    ''' </summary>
    Public Shared Function GetFETagArrayTableName(ByVal n As Integer) As String
        
        Dim resBuf As New StringBuilder(128)
        Dim resSize As Integer = IGetFETagArrayTableName(n, resBuf, 128)
        If resSize > 0 Then
            Return resBuf.ToString()
        Else
            Return ""
        End If
        
    End Function

    Public Shared Function GetFETagArrayFieldList(ByVal n As Integer) As String
        
        ' Same pattern with 2048 characters, again written twice as literals.
        Dim resBuf As New StringBuilder(2048)
        Dim resSize As Integer = IGetFETagArrayFieldList(n, resBuf, 2048)
        If resSize > 0 Then
            Return resBuf.ToString()
        Else
            Return ""
        End If
        
    End Function

    Public Shared Function GetFETagArrayFieldValue(ByVal n As Integer, ByVal fieldName As String) As String
        
        ' Same pattern with 4096 characters; fieldName picks which value of entry n is read.
        Dim resBuf As New StringBuilder(4096)
        Dim resSize As Integer = IGetFETagArrayFieldValue(n, fieldName, resBuf, 4096)
        If resSize > 0 Then
            Return resBuf.ToString()
        Else
            Return ""
        End If
        
    End Function

    '-----------------------------------------------------------------------
    ' Function TestFieldValid()
    ' This function tests a field value to see if it has been set to a valid value 
    ' matching the type of the documents stored in that table.  Invalid values such
    ' as character for integer or truncated 8 digit date values return a diagnostic 
    ' description while valid values return "OK".
    ' Input parameters:
    ' rfs = Record field structure.
    ' n = the field number to test.
    ' fieldValue = the string containing the new fieldValue
    '===============================================================================

    Public Shared Function TestFieldValid(ByVal rfs As Int32, ByVal n As Integer, ByVal fieldValue As String) As String
        
        ' The 4096-character builder holds the diagnostic text returned for an invalid value.
        Dim failStr As New StringBuilder(4096)
        
        Dim result As Integer = ITestFieldValid(rfs, n, fieldValue, failStr)
        ' The polarity differs from most wrappers here: a positive result means valid and returns
        ' "OK", while zero or negative returns the diagnostic text.
        If result > 0 Then
            Return "OK"
        Else
            Return failStr.ToString()
        End If
        
    End Function

    'method to lookup tags and set the docHandle for the row.
    ' This is used to refresh the information when a doc form is shown.
    Public Shared Function FELookup(ByVal connection As Integer, _
                                    ByVal tagList As String, _
                                    ByVal tagArrayPos As Integer) As String

        ' Only exactly zero means success; any other result, positive or negative, returns the
        ' builder text without the numeric code.
        Dim errBuf As New StringBuilder(4096)
        Dim result As Integer = IFELookup(connection, tagList, tagArrayPos, errBuf)
        If result = 0 Then
            Return "OK"
        Else
            Return errBuf.ToString()
        End If
    End Function

    'Method to client lock entry
    Public Shared Function FELockEntry(ByVal connection As Integer, _
                                      ByVal FEUID As UInteger) As String

        ' Never returns "OK": a negative result gives a message with the code, and zero or
        ' positive gives whatever text the native call left in errBuf, which may be empty.
        Dim errBuf As New StringBuilder(1024)

        Dim result As Integer = IFELockEntry(connection, FEUID, errBuf)
        If result < 0 Then
            Return "Lock failed entry failed with return code " & result
        End If
        Return errBuf.ToString()
    End Function

    'Method to client unlock entry
    Public Shared Function FEUnlockEntry(ByVal connection As Integer, _
                                      ByVal FEUID As UInteger, _
                                      ByVal forceUnlock As Integer) As String

        ' forceUnlock is an Integer passed straight through; the result mapping matches
        ' FELockEntry.
        Dim errBuf As New StringBuilder(1024)
        Dim result As Integer = IFEUnlockEntry(connection, FEUID, forceUnlock, errBuf)
        If result < 0 Then
            Return "Unlock failed entry failed with return code " & result
        End If
        Return errBuf.ToString()
    End Function

    Public Shared Function ProcessFailedEntry(ByVal connection As Integer, _
                                      ByVal FEUID As UInteger, _
                                      ByVal prePos As Integer, _
                                      ByVal postPos As Integer, _
                                      ByVal cmd As Integer, _
                                      ByVal tagBuf As String) As String

        ' Three-way mapping: zero returns "OK", negative a message with the code, and positive the
        ' builder text.
        Dim errBuf As New StringBuilder(4096)

        Dim result As Integer = IProcessFailedEntry(connection, FEUID, prePos, postPos, cmd, tagBuf, errBuf)
        If result = 0 Then
            Return "OK"
        ElseIf result < 0 Then
            Return "Process failed entry failed with return code " & result
        End If
        Return errBuf.ToString()
    End Function

    ''' <summary>
    ''' posArray is declared ByRef but never reassigned here, so the caller's array reference is
    ''' left unchanged.
    ''' </summary>
    Public Shared Function DeleteFEMessages(ByVal connection As Integer, _
                                      ByRef posArray As Integer()) As String

        Dim errBuf As New StringBuilder(1024)

        ' UBound plus 1 is the element count, for example an array of 3 items gives UBound 2 and a
        ' count of 3. An empty array makes posArray(0) throw IndexOutOfRangeException before the
        ' native call, and Nothing throws NullReferenceException.
        Dim result As Integer = IDeleteFEMessages(connection, posArray(0), UBound(posArray) + 1, errBuf)
        If result = 0 Then
            Return "OK"
        ElseIf result < 0 Then
            Return "Delete failed entry messages failed with return code " & result
        End If
        Return errBuf.ToString()
    End Function

    Public Shared Function DeleteFailedEntry(ByVal connection As Integer, _
                                      ByVal FEUID As UInteger, _
                                      ByVal prePos As Integer, _
                                      ByVal postPos As Integer) As String

        ' Same three-way mapping as ProcessFailedEntry: zero is "OK", negative gives the code,
        ' positive gives the native text.
        Dim errBuf As New StringBuilder(1024)
        Dim result As Integer = IDeleteFailedEntry(connection, FEUID, prePos, postPos, errBuf)
        If result = 0 Then
            Return "OK"
        ElseIf result < 0 Then
            Return "Delete failed entry failed with return code " & result
        End If
        Return errBuf.ToString()
    End Function

    Public Shared Function GetFailedEntryTableStats(ByVal connection As Integer, ByRef rowCount As Integer, ByRef deletedCount As Integer) As String

        Dim errBuf As New StringBuilder(1024)
        ' rowCount and deletedCount are written by the native call through the ByRef parameters
        ' whatever the result is, so the caller's variables change even when an error string comes
        ' back.
        Dim result As Integer = IGetFailedEntryTableStats(connection, rowCount, deletedCount, errBuf)
        If result = 0 Then
            Return "OK"
        ElseIf result < 0 Then
            Return "Delete failed entry failed with return code " & result
        End If
        Return errBuf.ToString()
    End Function

#End Region

#Region "ZALBEREN Data Management"

    Public Shared Function AddBLOBMimeType(ByVal connection As Integer, ByVal mimeType As String, ByVal extension As String) As String

        Dim errBuf As New StringBuilder(1024)
        ' Three-way mapping: zero is "OK", negative includes the code, positive returns the native
        ' text.
        Dim result As Integer = IAddBLOBMimeType(connection, mimeType, extension, errBuf)
        If result = 0 Then
            Return "OK"
        ElseIf result < 0 Then
            Return "AddBLOBMimeType failed with return code " & result
        End If
        Return errBuf.ToString()
    End Function

    Public Shared Function HideBLOBMimeType(ByVal connection As Integer, ByVal BLOBType As UInteger, ByVal hidden As Integer) As String

        Dim errBuf As New StringBuilder(1024)
        ' Only zero is "OK"; any other result, negative included, returns the native text without
        ' the code.
        Dim result As Integer = IHideBLOBMimeType(connection, BLOBType, hidden, errBuf)
        If result = 0 Then
            Return "OK"
        End If
        Return errBuf.ToString()
    End Function

    Public Shared Function GetBLOBTypeFromName(ByVal connection As Integer, ByVal BLOBTypeName As String, ByRef BLOBType As UInteger) As String

        Dim errBuf As New StringBuilder(1024)
        ' The native Integer result is the BLOB type itself. With VB's default overflow checking,
        ' a negative result makes CUInt throw OverflowException, so only a zero result reaches the
        ' error-text return.
        BLOBType = CUInt(IGetBLOBTypeFromName(connection, BLOBTypeName, errBuf))
        If BLOBType <> 0 Then
            Return "OK"
        End If
        Return errBuf.ToString()
    End Function

    Public Shared Function GetBLOBMimeArray(ByVal connection As Integer) As String
        Dim errBuf As New StringBuilder(1024)
        Dim result As Integer = IGetBLOBMimeArray(connection, errBuf)
        ' Zero or positive counts as success and discards errBuf; for example a result of -2 with
        ' errBuf "x" gives "GetBLOBMimeArray failed with return code -2 (x)".
        If result >= 0 Then
            Return "OK"
        End If
        Return "GetBLOBMimeArray failed with return code " & result.ToString() + " (" + errBuf.ToString() + ")"
    End Function

    Public Shared Function GetBMSExtension(ByVal index As Integer) As String
        Dim result As Int32
        Dim sb As New System.Text.StringBuilder(1024)
        ' The native call receives no size, so the 1024-character builder is the only bound; a
        ' positive result returns the text and anything else an empty string.
        result = IGetBMSExtension(index, sb)
        If result > 0 Then
            Return sb.ToString()
        End If
        Return ""
    End Function

    Public Shared Function GetBMSMimeType(ByVal index As Integer) As String
        Dim result As Int32
        Dim sb As New System.Text.StringBuilder(1024)
        ' Same as GetBMSExtension, reading the MIME type string for the same index.
        result = IGetBMSMimeType(index, sb)
        If result > 0 Then
            Return sb.ToString()
        End If
        Return ""
    End Function

    Public Shared Function UpdateBLOBMimeType(ByVal connection As Integer, ByVal BLOBType As UInteger, ByVal mimeType As String, ByVal extension As String) As String
        Dim errBuf As New StringBuilder(1024)
        ' Two-way mapping as in HideBLOBMimeType: zero is "OK", and any other result returns the
        ' native text without the code.
        Dim result As Integer = IUpdateBLOBMimeType(connection, BLOBType, mimeType, extension, errBuf)
        If result = 0 Then
            Return "OK"
        End If
        Return errBuf.ToString()
    End Function

#End Region

End Class
