Imports System.Runtime.InteropServices
Imports System.Runtime.CompilerServices
Imports System.Security.Permissions
Imports System.Security.Cryptography.X509Certificates
Imports System.Runtime.Remoting.Messaging

Namespace Security.WinTrust

    ''' <summary>
    ''' Indicates the object type being passed in to the WinTrust API.
    ''' </summary>
    Friend Enum WinTrustDataChoice As UInteger
        ''' <summary>
        ''' Verify the file by file name.
        ''' </summary>
        File = 1
        ''' <summary>
        ''' Verify the file using a catalog.
        ''' </summary>
        Catalog = 2
        ''' <summary>
        ''' Verify the file using a blob.
        ''' </summary>
        Blob = 3
        ''' <summary>
        ''' Verify the file corresponding to a signer.
        ''' </summary>
        Signer = 4
        ''' <summary>
        ''' Verify the file corresponding to a certificate.
        ''' </summary>
        Certificate = 5
    End Enum


    ''' <summary>
    ''' Indicates what revocation checks should be performed.
    ''' </summary>
    Friend Enum WinTrustDataRevocationChecks As UInteger
        ''' <summary>
        ''' Do not perform any revocation checks.
        ''' </summary>
        None = &H0
        ''' <summary>
        ''' Perform revocation checking on the whole certificate chain.
        ''' </summary>
        WholeChain = &H1
    End Enum


    ''' <summary>
    ''' Indicates whether to verify or close a verification.
    ''' </summary>
    Friend Enum WinTrustDataStateAction As UInt32
        ''' <summary>
        ''' Does not require usage, and leaves the state data as-is.
        ''' </summary>
        Ignore = &H0
        ''' <summary>
        ''' The hWVTStateData member receives a HANDLE to the state data that can be used 
        ''' in later calls to WinVerifyTrust. State data must be closed by calling 
        ''' WinVerifyTrust again with a state action value of WinTrustDataStateAction.Close.
        ''' </summary>
        Verify = &H1
        ''' <summary>
        ''' Instructs the function to release resources attached to the hWVTStateData member.
        ''' </summary>
        Close = &H2
        ''' <summary>
        ''' Automatically verifies a catalog file member.
        ''' </summary>
        AutoCache = &H3
        ''' <summary>
        ''' Flushes the automatically verified catalog file member.
        ''' </summary>
        AutoCacheFlush = &H4
    End Enum

    ''' <summary>
    ''' Indicates what user interface should or should not be shown.
    ''' </summary>
    Friend Enum WinTrustDataUIChoice As UInteger
        ''' <summary>
        ''' Display all user interface.
        ''' </summary>
        All = 1
        ''' <summary>
        ''' Do not display any user interface.
        ''' </summary>
        None = 2
        ''' <summary>
        ''' Display only UI if an error occurs.
        ''' </summary>
        NoBad = 3
        ''' <summary>
        ''' Display only UI if the file is trusted.
        ''' </summary>
        NoGood = 4
    End Enum

    ''' <summary>
    ''' Indicates the context behind the UI being shown.
    ''' </summary>
    Friend Enum WinTrustDataUIContext As UInteger
        ''' <summary>
        ''' Indicates the file is being executed.
        ''' </summary>
        Execute = 0
        ''' <summary>
        ''' Indicates the file is being installed.
        ''' </summary>
        Install = 1
    End Enum

    ''' <summary>
    ''' Indicates various properties or behaviors related to the request.
    ''' </summary>
    <Flags()> _
    Friend Enum WinTrustDataProvFlags As UInteger
        ''' <summary>
        ''' Use the Internet Explorer 4.0 policy provider in verifying a chain.
        ''' </summary>
        UseIe4TrustFlag = &H1
        ''' <summary>
        ''' Indicates no chain verification should take place during WinTrustData operation.
        ''' </summary>
        NoIe4ChainFlag = &H2
        ''' <summary>
        ''' Indicates that no EKU verification is done as part of trust operations.
        ''' </summary>
        NoPolicyUsageFlag = &H4
        ''' <summary>
        ''' Do not perform revocation checks.
        ''' </summary>
        RevocationCheckNone = &H10

        ''' <summary>
        ''' Only check revocation of the end entity certificate.
        ''' </summary>
        RevocationCheckEndCert = &H20

        ''' <summary>
        ''' Check revocation on all certificates in the chain.
        ''' </summary>
        RevocationCheckChain = &H40

        ''' <summary>
        ''' Check revocation on the certificate chain, excluding the root certificate.
        ''' </summary>
        RevocationCheckChainExcludeRoot = &H80

        ''' <summary>
        ''' Reserved.
        ''' </summary>
        SaferFlag = &H100

        ''' <summary>
        ''' Indicates that only the hash is verified.
        ''' </summary>
        HashOnlyFlag = &H200

        ''' <summary>
        ''' Indicates the use of the winbase.h version defined value for OS verification.
        ''' </summary>
        UseDefaultOsverCheck = &H400

        ''' <summary>
        ''' Indicates whether the root certificate should be checked for the lifetime signing EKU.
        ''' </summary>
        LifetimeSigningFlag = &H800

        ''' <summary>
        ''' Indicates whether Wintrust should use the CRL from the local cache only.
        ''' </summary>
        CacheOnlyUrlRetrieval = &H1000
    End Enum


    ''' <summary>
    ''' Indicates the result returned from initiating the request.
    ''' </summary>
    Friend Enum WinVerifyTrustResult As UInteger
        ''' <summary>
        ''' Signifies successful trust of the file in question.
        ''' </summary>
        Success = 0

        ''' <summary>
        ''' The trust provider is not specified in the registry, or the provider handler retured a result code other than that listed.
        ''' </summary>
        ProviderUnknown = &H800B0001UI

        ''' <summary>
        ''' A trust provider in the registry does not support the action ID specified by WinTrust.
        ''' </summary>
        ActionUnknown = &H800B0002UI

        ''' <summary>
        ''' The trust provider does not support the subject form.
        ''' </summary>
        SubjectFormUnknown = &H800B0003UI

        ''' <summary>
        ''' The subject failed the specified verification action.
        ''' </summary>
        SubjectNotTrusted = &H800B0004UI
    End Enum


End Namespace
