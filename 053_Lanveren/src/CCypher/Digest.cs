#pragma warning disable 1591

namespace CCypher {

    /// <summary>
    /// The smart-card signer's automation interface (component CBBABF03-D183-11D2-819C-00001C011F1D),
    /// declared with the members ClsDigitalSign calls, beside the enums of the same type library.
    /// Handles (PKCS#7 envelopes, certificates, digests, time stamps) are integers; buffers travel
    /// as objects (byte arrays).
    /// </summary>
    public interface Digest {

        bool IsLogon { get; }
        bool IsActivated();
        void Logon(int hwnd);
        /// <summary>
        /// Unlike Logon, which takes a window handle, this form takes the PIN and a timeout
        /// directly.
        /// </summary>
        void UnattendedLogon(string pin, int timeout);
        void OpenDb(string path);
        void ShowTsaAccounts();
        void SetParam(enumPARAM param, object value);
        /// <summary>
        /// The value comes back as object, so the caller has to cast it to whatever type that
        /// parameter holds.
        /// </summary>
        void GetParam(enumPARAM param, out object value);
        void GetLastError(out enumErrorClass errorClass, out int errorCode, out string errorMessage);
        object GetSmartCardProperty(enumPropertyName property);
        void GetSmartCardCertificate(string filter, enumKeyType keyType, out int certificateId, out int keyId);

        void CalculateSHA256(string path, out object digest);
        /// <summary>
        /// By signature, the object buffer that CalculateSHA256 returns can be passed here, and the
        /// resulting digest handle is what tsGetNew takes to request a time stamp.
        /// </summary>
        void DigestInit(enumHashType hashType, object digest, out int digestHandle);
        void DigestFree(int digestHandle);

        void P7kNew(out int p7kHandle);
        void P7kFree(int p7kHandle);
        /// <summary>
        /// detectBase64 is an int here, whereas P7xSetFormat takes its base64 flag as a bool.
        /// </summary>
        void P7kLoadFromFile(string path, int detectBase64, out int p7kHandle);
        void P7kLoadFromBuf(object buffer, int detectBase64, out int p7kHandle);
        void P7kSaveToFile(int p7kHandle, string path);
        void P7kSaveToBuf(int p7kHandle, out object buffer);
        void P7kGetType(int p7kHandle, out enumP7kType p7kType);
        void P7kSetType(int p7kHandle, enumP7kType p7kType);
        void P7kContentInit(int p7kHandle);
        void P7kContentFinish(int p7kHandle);
        void P7kContentWriteFromFile(int p7kHandle, string path);
        void P7kContentWriteFromBuf(int p7kHandle, object buffer);
        void P7kContentReadToFile(int p7kHandle, string path);
        void P7kContentReadToBuf(int p7kHandle, out object buffer, int flags);
        void P7kAddSignature(int p7kHandle, enumHashType hashType, int certificateId);
        void P7kGetSignatureCount(int p7kHandle, out int count);
        void P7kGetSignerInfo(int p7kHandle, int index, out enumHashType hashType, out object certificate);
        void P7kGetSignAttribute(int p7kHandle, int signerIndex, int attributeIndex, string name, out enumASN1Type type, out object value);
        void P7kSetSignAttribute(int p7kHandle, int signerIndex, string name, enumASN1Type type, object value);
        void P7kVerify(int p7kHandle);

        void P7xNew(out int p7xHandle);
        void P7xFree(int p7xHandle);
        void P7xLoadFromFile(string path, out int p7xHandle);
        void P7xSaveToFile(int p7xHandle, string path);
        void P7xSetFormat(int p7xHandle, enumP7xFormatType format, bool base64, bool detached);
        void P7xAddTS(int p7xHandle, int tsaAccount);
        void P7xContentReadToBuf(int p7xHandle, out object buffer, int flags);
        void P7xContentWriteFromBuf(int p7xHandle, object buffer, string fileName);

        void tsGetNew(int tsaAccount, int digestHandle, out int tsHandle);
        void tsSaveToFile(int tsHandle, string path);

        void x509LoadFromBuf(object buffer, out int certHandle);
        void x509LoadFromDatabase(int certificateId, out int certHandle);
        void x509Free(int certHandle);
        void x509GetInfo(int certHandle, enumCertInfoCategory category, enumCertInfoItem item, out string value);
        /// <summary>
        /// The suspension date comes back as an object, not a DateTime, so the caller converts it.
        /// </summary>
        void x509CRLStatus(int certHandle, out enumCRLStatus status, out string reason, out object suspensionDate);
    }
}
