Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.GraphicsInterface
Imports System.Collections.Generic

Imports System.Math

Public Class clsEncryption

    ' -------------------------------------------------------------------
    ' The two classes defined within the clsEncryption class are as follows:
    '
    '  CryptoAction - an Enum that determines whether the methods defined in this 
    '                 class Encrypt or Decrypt
    '
    '  clsEncryption - contains the methods for Encrypting/Decrypting a file. It uses
    '                  the Rijndael Managed Encryptor class from
    '                  System.Security.Cryptography to encrypt and decrypt files. 
    '
    '                  Methods:
    '                  CreateKey = Creates a Key
    '                  CreateIV = Creates an Initialization Vector (IV) neccessary to
    '                             set up the RijndaelManaged class.
    '                  
    '                  EncryptOrDecryptFile = Encapsulates the core logic in a single function.
    '                                         This uses the Rijndael Encyrptor to add the key and
    '                                         IV to the specified class. After the encryptor 
    '                                         has been set up, this function then determines 
    '                                         whether to encrypt or decrypt and reads the bytes 
    '                                         from the input file. It then writes the bytes to 
    '                                         the output file using the RijndaelManaged object.
    '
    '                  EncryptFile = Encrypts a file using EncryptOrDecryptFile.
    '
    '                  DecryptFile = Decrypts a file using EncryptOrDecryptFile
    '
    ' -------------------------------------------------------------------

    Private strFileToEncrypt, strFileToDecrypt As String    'These are the variables that store the file name
    Private strOutputEncrypt, strOutputDecrypt As String
    Private fsInput As System.IO.FileStream         'These variables store the streams used to read and
    Private fsOutput As System.IO.FileStream        'write to/from files
    Private Enum CryptoAction
        ActionEncrypt = 1 'requests to encrypt a file
        ActionDecrypt = 2  'requsts to decrypt a file
    End Enum

    Private Function CreateKey(ByVal strPassword As String) As Byte()
        'Turns a string into a byte array ready for use as an encryption key.
        Dim chrData() As Char = strPassword.ToCharArray
        Dim intLength As Integer = chrData.GetUpperBound(0)
        Dim bytDataToHash(intLength) As Byte
        'Store ASCII representation of each character.
        For i As Integer = 0 To chrData.GetUpperBound(0)
            bytDataToHash(i) = CByte(Asc(chrData(i)))
        Next
        Dim SHA512 As New System.Security.Cryptography.SHA512Managed
        Dim bytResult() As Byte = SHA512.ComputeHash(bytDataToHash)
        'The hash is longer than the key the Rijndael class needs.
        'Therefore, we use the first 256 bits (32 bytes) of the hash.
        Dim bytKey(31) As Byte
        For i As Integer = 0 To 31
            bytKey(i) = bytResult(i)
        Next
        Return bytKey
    End Function

    Private Function CreateIV(ByVal strPassword As String) As Byte()
        'The IV and the key share the same creation process.
        'This time we take the 16 bytes that follow the key part of the hash as the IV.
        Dim chrData() As Char = strPassword.ToCharArray
        Dim intLength As Integer = chrData.GetUpperBound(0)
        Dim bytDataToHash(intLength) As Byte
        'Store ASCII representation of each character.
        For i As Integer = 0 To chrData.GetUpperBound(0)
            bytDataToHash(i) = CByte(Asc(chrData(i)))
        Next
        Dim SHA512 As New System.Security.Cryptography.SHA512Managed
        Dim bytResult() As Byte = SHA512.ComputeHash(bytDataToHash)
        'The IV should be 16 bytes.
        Dim bytIV(15) As Byte
        For i As Integer = 32 To 47
            bytIV(i - 32) = bytResult(i)
        Next

        Return bytIV
    End Function

    'Note that this Function can be used for both encryption and decryption.
    'The reason both functions can be performed in a single Function is that
    'in .NET, encryption and decryption are reversible.
    Private Sub EncryptOrDecryptFile(ByVal strInputFile As String, ByVal strOutputFile As String, _
              ByVal bytKey() As Byte, ByVal bytIV() As Byte, ByVal Direction As CryptoAction)
        Try
            fsInput = New System.IO.FileStream(strInputFile, IO.FileMode.Open, IO.FileAccess.Read)
            fsOutput = New System.IO.FileStream(strOutputFile, IO.FileMode.OpenOrCreate, _
                                                IO.FileAccess.Write)
            fsOutput.SetLength(0) 'make sure fsOutput is empty
            'Declare variables for encrypt/decrypt process
            Dim bytBuffer(4096) As Byte  'holds a block of bytes for processing
            Dim lngBytesProcessed As Long = 0 'running count of bytes processed
            Dim lngFileLength As Long = fsInput.Length 'the input file's length
            Dim intBytesInCurrentBlock As Integer 'current bytes being processed
            Dim cspCrypto As System.Security.Cryptography.RijndaelManaged = New _
                                                System.Security.Cryptography.RijndaelManaged
            'determine whether we are encrypting or decrypting
            Dim csCryptoStream As System.Security.Cryptography.CryptoStream

            Select Case Direction
                Case CryptoAction.ActionEncrypt 'encrypt
                    csCryptoStream = New System.Security.Cryptography.CryptoStream(fsOutput, _
                       cspCrypto.CreateEncryptor(bytKey, bytIV), _
                       System.Security.Cryptography.CryptoStreamMode.Write)
                Case CryptoAction.ActionDecrypt 'decrypt
                    csCryptoStream = New System.Security.Cryptography.CryptoStream(fsOutput, _
                       cspCrypto.CreateDecryptor(bytKey, bytIV), _
                       System.Security.Cryptography.CryptoStreamMode.Write)
            End Select

            'read from the input file, then encrypt or decrypt,
            'and write to the output file
            While lngBytesProcessed < lngFileLength
                intBytesInCurrentBlock = fsInput.Read(bytBuffer, 0, 4096)
                csCryptoStream.Write(bytBuffer, 0, intBytesInCurrentBlock)
                lngBytesProcessed = lngBytesProcessed + intBytesInCurrentBlock
            End While

            'close everything
            csCryptoStream.Close() 'this also closes the underlying fsOutput stream
            fsInput.Close()
            fsOutput.Close()

        Catch exFileNotFound As System.Exception When Err.Number = 53
            MsgBox("Please check to make sure the path and filename " _
              & "are correct and if the file exists.", vbExclamation _
              + vbOKOnly, "Invalid Path or Filename")
        Catch ex As System.Exception
            If fsInput IsNot Nothing Then fsInput.Close()
            If fsOutput IsNot Nothing Then fsOutput.Close()

            If Direction = CryptoAction.ActionDecrypt Then
                MsgBox("Please check to make sure that you entered the correct " _
                  & "password.", vbExclamation + vbOKOnly, "Invalid Password")
            Else
                MsgBox("This file cannot be encrypted.", _
                  vbExclamation + vbOKOnly, "Invalid File")
            End If
        End Try
    End Sub

    'The two subs below call upon the core Function to perform Encryption and Decryption.
    Public Function EncryptFile(ByVal psInputFileName As String, _
           ByVal psOutputFileName As String) As Boolean
        Dim bytKey() As Byte = CreateKey("ENCRYPTION_PASSWORD_PLACEHOLDER")
        Dim bytIV() As Byte = CreateIV("ENCRYPTION_PASSWORD_PLACEHOLDER")

        EncryptOrDecryptFile(psInputFileName, psOutputFileName, _
           bytKey, bytIV, CryptoAction.ActionEncrypt)

        Return True

    End Function
    Public Function DecryptFile(ByVal psInputFileName As String, _
                                ByVal psOutputFileName As String) As Boolean
        Dim bytKey() As Byte = CreateKey("ENCRYPTION_PASSWORD_PLACEHOLDER")
        Dim bytIV() As Byte = CreateIV("ENCRYPTION_PASSWORD_PLACEHOLDER")

        EncryptOrDecryptFile(psInputFileName, psOutputFileName, _
            bytKey, bytIV, CryptoAction.ActionDecrypt)

        Return True

    End Function

End Class

Public Class CabAssembly
    Inherits CollectionBase
    Implements IDisposable
    Private Parts As CabAssembly
    Private _Extents As Extents3d
    Private _AssemblyName As String

    Default Public Property [Item](ByVal index As Integer) As CabPart
        Get
            Return CType(List(index), CabPart)
        End Get
        Set(ByVal Value As CabPart)
            List(index) = Value
        End Set

    End Property

    Public Property Extents() As Extents3d
        Get
            Return _Extents
        End Get
        Set(ByVal value As Extents3d)
            _Extents = value
        End Set
    End Property
    Public Property AssemblyName() As String
        Get
            Return _AssemblyName
        End Get
        Set(ByVal value As String)
            _AssemblyName = value
        End Set
    End Property
    Sub Add(ByVal Part As CabPart)
        'adds object to the collection     
        List.Add(Part) 'appends at last position in Vector
    End Sub
    Sub Append(ByVal Part As CabPart)
        'adds object to the collection     
        List.Add(Part) 'appends at last position in Vector
    End Sub
    Public Function IndexOf(ByVal Part As Object) As Integer
        Return List.IndexOf(Part)
    End Function
    Sub Insert(ByVal index As Integer, ByVal Part As CabPart)
        List.Insert(index, Part)
    End Sub
    Sub Remove(ByVal index As Integer)
        'removes a CabPart from the collection
        If index > Count - 1 Or index < 0 Then
            MsgBox("CabAssembly Remove Part: Index not valid!", _
                   MsgBoxStyle.Critical, "Solid-CIM 3D")
        Else
            List.RemoveAt(index)
        End If

    End Sub
    Sub Move(ByVal FromIndex As Integer, ByVal ToIndex As Integer)
        Dim Part As CabPart = Me(FromIndex)
        Remove(FromIndex)
        If FromIndex >= ToIndex Then
            Insert(ToIndex, Part)
        Else
            Insert(ToIndex - 1, Part)
        End If
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean = False        ' So that we detect redundant calls

    ' IDisposable
    Protected Overridable Overloads Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub

#End Region
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
Public Class CabMaterial

    Implements IDisposable
    'Stores a material name and thickness
    Private _Name As String
    Private _Thickness As Double

    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property
    Public Property Thickness() As Double
        Get
            Return _Thickness
        End Get
        Set(ByVal value As Double)
            _Thickness = value
        End Set
    End Property

#Region "IDisposable Support"
    Private disposedValue As Boolean = False        ' So that we detect redundant calls

    ' IDisposable
    Protected Overridable Overloads Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub

#End Region
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
Public Class CabMaterials
    Inherits CollectionBase
    Implements IDisposable
    Private Materials As CabMaterials

    Default Public Property [Item](ByVal index As Integer) As CabMaterial
        Get
            Return CType(List(index), CabMaterial)
        End Get
        Set(ByVal value As CabMaterial)
            List(index) = value
        End Set
    End Property
    Public Sub Add(ByVal Material As CabMaterial)
        'adds object to the collection     
        List.Add(Material)
    End Sub
    Public Sub Append(ByVal Material As CabMaterial)
        'adds object to the collection     
        List.Add(Material)
    End Sub
    Public Function IndexOf(ByVal Material As Object) As Integer
        Return List.IndexOf(Material)
    End Function
    Public Sub Insert(ByVal index As Integer, ByVal Material As CabMaterial)
        List.Insert(index, Material)
    End Sub
    Public Sub Remove(ByVal index As Integer)
        'removes a CabMaterial from the collection
        If index > Count - 1 Or index < 0 Then
            MsgBox("CabMaterials Remove Material: Index not valid!", _
                   MsgBoxStyle.Critical, "Solid-CIM 3D")
        Else
            List.RemoveAt(index)
        End If
    End Sub
    Public Sub Move(ByVal FromIndex As Integer, ByVal ToIndex As Integer)
        Dim Material As CabMaterial = Me(FromIndex)
        Remove(FromIndex)
        If FromIndex >= ToIndex Then
            Insert(ToIndex, Material)
        Else
            Insert(ToIndex - 1, Material)
        End If
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean = False        ' So that we detect redundant calls

    ' IDisposable
    Protected Overridable Overloads Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub

#End Region
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
Public Class CabPart
    Implements IDisposable
    'Stores data for a cabinet part
    'Handles for the solid and the top and bottom face hatches
    'Face numbers for top and bottom 

    Private _HCabAsmSolid As String         'Objects HandleString
    Private _HTopHatch As String            'Top Face Hatch Handle String
    Private _HBotHatch As String            'Bottom Face Hatch Handle String
    Private _TopFceIndex As Integer
    Private _BotFceIndex As Integer
    Private _GroupNumber As Integer
    Private _Name As String
    Private _MaterialIndex As Integer       'This is an index to the materials collection
    Private _Centroid As Point3d
    Private _TopPerimeter As Double
    Private _TopLoopCount As Integer
    Private _BotPerimeter As Double
    Private _BotLoopCount As Integer
    Private _Volume As Double
    Private _HasBackSide As Boolean
    Private _Quantity As Integer
    Private _Extents As Extents3d
    Private _MomentsOfInertia As Vector3d
    Private _TopArea As Double
    Private _BotArea As Double
    Private _Thickness As Double
    Private _Code As String
    Private _TopFeatureCount As Integer
    Private _BotFeatureCount As Integer
    Private _ThruFeatureCount As Integer
    Private _SideFeatureCount As Integer
    Private _LngSidevector As Vector3d
    Private _InventorPart As Boolean        'Was Created from Inventor Parts
    Private _MaterialID As ObjectId
    Private _StockName As String
    Private _GrainDirection As Double
    Private _FeatureCenters As Microsoft.VisualBasic.Collection
    Private _HasEdgeBands As Boolean
    Private _HasExtendedNestSymbolOnSide As Boolean
    Private _HasExtendedNestSymbolOnTop As Boolean
    Private _EdgeBandCol As Microsoft.VisualBasic.Collection
    Private _OriginToFlatMat As Matrix3d
    Private _RotFcePlane As Plane           ' Rotation Face
    Private _HasXAxisSymbol As Boolean
    Private _HasBottomSymbol As Boolean
    Private _PreLayFlatOriginToFlatMat As Matrix3d
    Private _AssignedPartNumber As Integer
    Private _PartPrefixOverride As String = ""
    Private _PartDisplacementMatrix As Matrix3d
    Private _FlattenedWithXAxisSymbol As Boolean
    Private _OutsidePointsCol As Point3dCollection
    Private _OutsideBulgeCol As DoubleCollection
    Private _HasBiscuitFeature As Boolean


    Public Property PartDisplacementMatrix() As Matrix3d
        Get
            Return _PartDisplacementMatrix
        End Get
        Set(ByVal value As Matrix3d)
            _PartDisplacementMatrix = value
        End Set
    End Property
    Public Property PartPrefixOverride() As String
        Get
            Return _PartPrefixOverride
        End Get
        Set(ByVal value As String)
            _PartPrefixOverride = value
        End Set
    End Property
    Public Property AssignedPartNumber() As Integer
        Get
            Return _AssignedPartNumber
        End Get
        Set(ByVal value As Integer)
            _AssignedPartNumber = value
        End Set
    End Property
    Public Property PreLayFlatOriginToFlatMat() As Matrix3d
        Get
            Return _PreLayFlatOriginToFlatMat
        End Get
        Set(ByVal value As Matrix3d)
            _PreLayFlatOriginToFlatMat = value
        End Set
    End Property
    Public Property OriginToFlatMat() As Matrix3d
        Get
            Return _OriginToFlatMat
        End Get
        Set(ByVal value As Matrix3d)
            _OriginToFlatMat = value
        End Set
    End Property
    Public Property EdgeBandCol() As Microsoft.VisualBasic.Collection
        Get
            Return _EdgeBandCol
        End Get
        Set(ByVal value As Microsoft.VisualBasic.Collection)
            _EdgeBandCol = value
        End Set
    End Property


    Public Property HasEdgeBands() As Boolean
        Get
            Return _HasEdgeBands
        End Get
        Set(ByVal value As Boolean)
            _HasEdgeBands = value
        End Set
    End Property
    Public Property HasExtendedNestSymbolOnSide() As Boolean
        Get
            Return _HasExtendedNestSymbolOnSide
        End Get
        Set(ByVal value As Boolean)
            _HasExtendedNestSymbolOnSide = value
        End Set
    End Property
    Public Property HasExtendedNestSymbolOnTop() As Boolean
        Get
            Return _HasExtendedNestSymbolOnTop
        End Get
        Set(ByVal value As Boolean)
            _HasExtendedNestSymbolOnTop = value
        End Set
    End Property
    Public Property GrainDirection() As Double
        Get
            Return _GrainDirection
        End Get
        Set(ByVal value As Double)
            _GrainDirection = value
        End Set
    End Property
    Public Property StockName() As String
        Get
            Return _StockName
        End Get
        Set(ByVal value As String)
            _StockName = value
        End Set
    End Property

    Public Property HCabAsmSolid() As String
        Get
            Return _HCabAsmSolid
        End Get
        Set(ByVal value As String)
            _HCabAsmSolid = value
        End Set
    End Property
    Public Property HTopHatch() As String
        Get
            Return _HTopHatch
        End Get
        Set(ByVal value As String)
            _HTopHatch = value
        End Set
    End Property
    Public Property HBottomHatch() As String
        Get
            Return _HBotHatch
        End Get
        Set(ByVal value As String)
            _HBotHatch = value
        End Set
    End Property
    Public Property GroupNumber() As Integer
        Get
            Return _GroupNumber
        End Get
        Set(ByVal value As Integer)
            _GroupNumber = value
        End Set
    End Property
    Public Property TopFceIndex() As Integer
        Get
            Return _TopFceIndex
        End Get
        Set(ByVal value As Integer)
            _TopFceIndex = value
        End Set
    End Property
    Public Property BotFceIndex() As Integer
        Get
            Return _BotFceIndex
        End Get
        Set(ByVal value As Integer)
            _BotFceIndex = value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property
    Public Property MaterialIndex() As Integer
        Get
            Return _MaterialIndex
        End Get
        Set(ByVal value As Integer)
            _MaterialIndex = value
        End Set
    End Property
    Public Property Centroid() As Point3d
        Get
            Return _Centroid
        End Get
        Set(ByVal value As Point3d)
            _Centroid = value
        End Set
    End Property
    Public Property TopPerimeter() As Double
        Get
            Return _TopPerimeter
        End Get
        Set(ByVal value As Double)
            _TopPerimeter = value
        End Set
    End Property
    Public Property BotPerimeter() As Double
        Get
            Return _BotPerimeter
        End Get
        Set(ByVal value As Double)
            _BotPerimeter = value
        End Set
    End Property
    Public Property TopLoopCount() As Integer
        Get
            Return _TopLoopCount
        End Get
        Set(ByVal value As Integer)
            _TopLoopCount = value
        End Set
    End Property
    Public Property BotLoopCount() As Integer
        Get
            Return _BotLoopCount
        End Get
        Set(ByVal value As Integer)
            _BotLoopCount = value
        End Set
    End Property
    Public Property Volume() As Double
        Get
            Return _Volume
        End Get
        Set(ByVal value As Double)
            _Volume = value
        End Set
    End Property
    Public Property HasBackSide() As Boolean
        Get
            Return _HasBackSide
        End Get
        Set(ByVal value As Boolean)
            _HasBackSide = value
        End Set
    End Property
    Public Property Quantity() As Integer
        Get
            Return _Quantity
        End Get
        Set(ByVal value As Integer)
            _Quantity = value
        End Set
    End Property
    Public Property Extents() As Extents3d
        Get
            Return _Extents
        End Get
        Set(ByVal value As Extents3d)
            _Extents = value
        End Set
    End Property
    Public Property MomentsOfInertia() As Vector3d
        Get
            Return _MomentsOfInertia
        End Get
        Set(ByVal value As Vector3d)
            _MomentsOfInertia = value
        End Set
    End Property
    Public Property TopArea() As Double
        Get
            Return _TopArea
        End Get
        Set(ByVal value As Double)
            _TopArea = value
        End Set
    End Property
    Public Property BotArea() As Double
        Get
            Return _BotArea
        End Get
        Set(ByVal value As Double)
            _BotArea = value
        End Set
    End Property
    Public Property Thickness() As Double
        Get
            Return _Thickness
        End Get
        Set(ByVal value As Double)
            _Thickness = value
        End Set
    End Property
    Public Property Code() As String
        Get
            Return _Code
        End Get
        Set(ByVal value As String)
            _Code = value
        End Set
    End Property
    Public Property TopFeatureCount() As Integer
        Get
            Return _TopFeatureCount
        End Get
        Set(ByVal value As Integer)
            _TopFeatureCount = value
        End Set
    End Property
    Public Property BotFeatureCount() As Integer
        Get
            Return _BotFeatureCount
        End Get
        Set(ByVal value As Integer)
            _BotFeatureCount = value
        End Set
    End Property
    Public Property ThruFeatureCount() As Integer
        Get
            Return _ThruFeatureCount
        End Get
        Set(ByVal value As Integer)
            _ThruFeatureCount = value
        End Set
    End Property
    Public Property SideFeatureCount() As Integer
        Get
            Return _SideFeatureCount
        End Get
        Set(ByVal value As Integer)
            _SideFeatureCount = value
        End Set
    End Property
    Public Property LngSideVector() As Vector3d
        Get
            Return _LngSidevector
        End Get
        Set(ByVal value As Vector3d)
            _LngSidevector = value
        End Set
    End Property
    Public Property InventorPart() As Boolean
        Get
            Return _InventorPart
        End Get
        Set(ByVal value As Boolean)
            _InventorPart = value
        End Set
    End Property
    Public Property MaterialID() As ObjectId
        Get
            Return _MaterialID
        End Get
        Set(ByVal value As ObjectId)
            _MaterialID = value
        End Set
    End Property
    Public Property FeatureCenters() As Microsoft.VisualBasic.Collection
        Get
            Return _FeatureCenters
        End Get
        Set(ByVal value As Microsoft.VisualBasic.Collection)
            _FeatureCenters = value
        End Set
    End Property
    Public Property RotFcePlane() As Plane
        Get
            Return _RotFcePlane
        End Get
        Set(ByVal value As Plane)
            _RotFcePlane = value
        End Set
    End Property
    Public Property HasBiscuitFeature() As Boolean
        Get
            Return _HasBiscuitFeature
        End Get
        Set(ByVal value As Boolean)
            _HasBiscuitFeature = value
        End Set
    End Property
    Public Property HasXAxisSymbol() As Boolean
        Get
            Return _HasXAxisSymbol
        End Get
        Set(ByVal value As Boolean)
            _HasXAxisSymbol = value
        End Set
    End Property
    Public Property HasBottomSymbol() As Boolean
        Get
            Return _HasBottomSymbol
        End Get
        Set(ByVal value As Boolean)
            _HasBottomSymbol = value
        End Set
    End Property
    Public Property FlattenedWithXAxisSymbol() As Boolean
        Get
            Return _FlattenedWithXAxisSymbol
        End Get
        Set(ByVal value As Boolean)
            _FlattenedWithXAxisSymbol = value
        End Set
    End Property
    Public Property OutsidePointsCol() As Point3dCollection
        Get
            Return _OutsidePointsCol
        End Get
        Set(ByVal value As Point3dCollection)
            _OutsidePointsCol = value
        End Set
    End Property
    Public Property OutsideBulgeCol() As DoubleCollection
        Get
            Return _OutsideBulgeCol
        End Get
        Set(ByVal value As DoubleCollection)
            _OutsideBulgeCol = value
        End Set
    End Property
#Region "IDisposable Support"
    Private disposedValue As Boolean = False        ' So that we detect redundant calls

    ' IDisposable
    Protected Overridable Overloads Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub
#End Region
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
