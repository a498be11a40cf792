/*
 * Declares enumerations from a COM type library as embedded interop types. Each carries the same
 * scope GUID so the runtime can match it to the same enum declared in another assembly. The enums
 * hold no logic; they only name integer constants for ASN.1 tags, certificate fields, hash and key
 * kinds, message kinds, options, smart-card properties and security modes. Warning 1591 is
 * switched off for the block because no public member has XML documentation.
 */
#pragma warning disable 1591

namespace CCypher {
    
    
    /// <summary>
    /// TypeIdentifier makes this enum type-equivalent to any other enum with the same scope GUID
    /// and identifier string. Renaming the identifier or changing the GUID breaks that match even
    /// if the members stay the same.
    /// </summary>
    [System.Runtime.InteropServices.TypeIdentifier("cbbabf07-d183-11d2-819c-00001c011f1d", "CCypher.enumASN1Type")]
    public enum enumASN1Type {
        
        asn1_boolean = 1,
        
        asn1_integer = 2,
        
        /// <summary>
        /// 258 is 0x102, the integer tag 2 plus 256. This keeps it outside the single-byte tag
        /// range while still ending in the integer tag.
        /// </summary>
        asn1_neg_integer = 258,
        
        asn1_bit_string = 3,
        
        asn1_octet_string = 4,
        
        asn1_null = 5,
        
        asn1_real = 9,
        
        asn1_utf8string = 12,
        
        asn1_numericstring = 18,
        
        asn1_printablestring = 19,
        
        asn1_t61string = 20,
        
        asn1_ia5string = 22,
        
        asn1_utctime = 23,
        
        asn1_generalizedtime = 24,
        
        /// <summary>
        /// This member and asn1_visiblestring both have the value 26, so a value of 26 cannot tell
        /// them apart. Enum.ToString may return either name.
        /// </summary>
        asn1_iso64string = 26,
        
        asn1_visiblestring = 26,
        
        asn1_generalstring = 27,
        
        asn1_universalstring = 28,
        
        /// <summary>
        /// 255 is a catch-all value that lies outside every tag number listed above it.
        /// </summary>
        asn1_other = 255,
    }
    
    [System.Runtime.InteropServices.TypeIdentifier("cbbabf07-d183-11d2-819c-00001c011f1d", "CCypher.enumCertInfoCategory")]
    public enum enumCertInfoCategory {
        
        CC_ALL = 1,
        
        CC_GENERAL = 2,
        
        CC_ISSUER = 3,
        
        CC_SUBJECT = 4,
    }
    
    [System.Runtime.InteropServices.TypeIdentifier("cbbabf07-d183-11d2-819c-00001c011f1d", "CCypher.enumCertInfoItem")]
    public enum enumCertInfoItem {
        
        /// <summary>
        /// CI_NA is 0, so default(enumCertInfoItem) and an unset field both read as this member.
        /// </summary>
        CI_NA = 0,
        
        CI_NAME = 1,
        
        CI_DATEBIRTH = 2,
        
        CI_FISCALCODE = 3,
        
        CI_EMAIL = 4,
        
        CI_ROLE = 5,
        
        CI_ID = 6,
        
        CI_VALID_FROM = 7,
        
        CI_VALID_TO = 8,
        
        CI_DESCRIPTION = 9,
        
        CI_CERTTYPE = 10,
        
        CI_VERSION = 11,
        
        CI_SERIALNUMBER = 12,
        
        CI_ALGORITHMIDENTIFIER = 13,
        
        CI_PUBLICKEYALG = 14,
        
        CI_PUBLICKEYKEYLEN = 15,
        
        CI_THUMPRINTALG = 16,
        
        CI_THUMPRINT = 17,
        
        CI_FIRSTNAME = 18,
        
        CI_LASTNAME = 19,
        
        CI_DN = 20,
    }
    
    [System.Runtime.InteropServices.TypeIdentifier("cbbabf07-d183-11d2-819c-00001c011f1d", "CCypher.enumCRLStatus")]
    public enum enumCRLStatus {
        
        /// <summary>
        /// Because CRLStatus_OK is 0, an uninitialised status reads as OK rather than Revoked.
        /// </summary>
        CRLStatus_OK = 0,
        
        CRLStatus_Revoked = 1,
    }
    
    [System.Runtime.InteropServices.TypeIdentifier("cbbabf07-d183-11d2-819c-00001c011f1d", "CCypher.enumErrorClass")]
    public enum enumErrorClass {
        
        ERR_NoError = 0,
        
        ERR_Application = 1,
        
        ERR_CardReader = 2,
        
        ERR_SmartCard = 3,
        
        ERR_Other = 4,
    }
    
    [System.Runtime.InteropServices.TypeIdentifier("cbbabf07-d183-11d2-819c-00001c011f1d", "CCypher.enumHashType")]
    public enum enumHashType {
        
        /// <summary>
        /// The values are distinct powers of two, so they can be OR-ed together and tested bit by
        /// bit. The enum has no [Flags] attribute, so ToString of a combination such as 17 (1 | 16)
        /// prints the number rather than member names.
        /// </summary>
        HTC_SHA1 = 1,
        
        HTC_RIPEMD = 2,
        
        HTC_MD2 = 4,
        
        HTC_MD5 = 8,
        
        HTC_SHA256 = 16,
    }
    
    [System.Runtime.InteropServices.TypeIdentifier("cbbabf07-d183-11d2-819c-00001c011f1d", "CCypher.enumKeyType")]
    public enum enumKeyType {
        
        /// <summary>
        /// KTC_UNUSED is 0, the value left when no key bit is set. The other members are single
        /// bits like those of enumHashType.
        /// </summary>
        KTC_UNUSED = 0,
        
        KTC_SIGN = 1,
        
        KTC_SIGN_AUTO = 2,
        
        KTC_SIGN_CERT = 4,
        
        KTC_SIGN_SELF_CERT = 8,
        
        KTC_ENCRYPTION = 16,
    }
    
    [System.Runtime.InteropServices.TypeIdentifier("cbbabf07-d183-11d2-819c-00001c011f1d", "CCypher.enumP7kType")]
    public enum enumP7kType {
        
        /// <summary>
        /// Numbering starts at 1, so default(enumP7kType) is 0, which names no member.
        /// </summary>
        P7kSigned = 1,
        
        P7kSignedAndEnveloped = 2,
        
        P7kEnveloped = 3,
        
        P7kData = 4,
    }
    
    [System.Runtime.InteropServices.TypeIdentifier("cbbabf07-d183-11d2-819c-00001c011f1d", "CCypher.enumP7xFormatType")]
    public enum enumP7xFormatType {
        
        p7xDefault = 0,
        
        p7xDigitalSign = 1,
        
        p7xDike = 2,
        
        p7xTSD = 3,
    }
    
    [System.Runtime.InteropServices.TypeIdentifier("cbbabf07-d183-11d2-819c-00001c011f1d", "CCypher.enumPARAM")]
    public enum enumPARAM {
        
        /// <summary>
        /// Values run 0 to 14 with no gaps. DS_ALL_OPTIONS is just value 12 in that run, not a mask
        /// of the others.
        /// </summary>
        DS_GUI = 0,
        
        DS_RAISE_EXCEPTIONS = 1,
        
        DS_PARENT_WINDOW = 2,
        
        DS_SC_OWNER_NAME = 3,
        
        DS_WRITE_BASE64 = 4,
        
        DS_SECURITY_MODE = 5,
        
        FORCE_LOGON_FOR_EVERY_SIGNATURE = 6,
        
        COPY_SCARD_CERT = 7,
        
        CHECK_CERT_TIME_NESTING = 8,
        
        CHECK_CERT_CRL = 9,
        
        SILENT_CRL_REFRESH = 10,
        
        FORCE_CRL_REFRESH_TIME = 11,
        
        DS_ALL_OPTIONS = 12,
        
        TREAT_WARNINGS_AS_ERROR = 13,
        
        DS_OFFLINE = 14,
    }
    
    [System.Runtime.InteropServices.TypeIdentifier("cbbabf07-d183-11d2-819c-00001c011f1d", "CCypher.enumPropertyName")]
    public enum enumPropertyName {
        
        /// <summary>
        /// Members are plain ordinals from 0 to 21, one per property, and do not combine.
        /// </summary>
        scPropSmartcardName = 0,
        
        scPropSmartcardATRString = 1,
        
        scPropSmartcardATRHex = 2,
        
        scPropSmartcardCapacity = 3,
        
        scPropSmartcardUsed = 4,
        
        scPropSmartcardFree = 5,
        
        scPropDSFSVersion = 6,
        
        scPropDSFSAllocated = 7,
        
        scPropDSFSUsed = 8,
        
        scPropDSFSFree = 9,
        
        scPropDSFSCertStoreSize = 10,
        
        scPropUserDateBirth = 11,
        
        scPropUserUniqueIDString = 12,
        
        scPropUserUniqueIDHex = 13,
        
        scPropUserFirstName = 14,
        
        scPropUserLastName = 15,
        
        scPropUserFiscalCode = 16,
        
        scPropUserCountry = 17,
        
        scPropUserEmail = 18,
        
        scPropUserOrganization = 19,
        
        scPropUserOrganizationalUnit = 20,
        
        scPropUserSCNumber = 21,
    }
    
    [System.Runtime.InteropServices.TypeIdentifier("cbbabf07-d183-11d2-819c-00001c011f1d", "CCypher.enumSecurityMode")]
    public enum enumSecurityMode {
        
        /// <summary>
        /// smSoft is 0, so it is what default(enumSecurityMode) gives.
        /// </summary>
        smSoft = 0,
        
        smStrong = 1,
        
        smStrongTrustedDb = 2,
    }
}
#pragma warning restore 1591
