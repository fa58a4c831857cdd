/*
 * Byte values for packet types and sniff options; SNIFF_BOTH equals SNIFF_RFM and SNIFF_QSA ORed
 * together.
 */
namespace Fenneza {
    public enum FennezaPacketType : byte {
        CLI_SETSNIFF = 0x01,
        CLI_INJECT = 0x02,
        MNM_Packet = 0x03,
        CLI_AUTH = 0x06
    }
    public enum FennezaPacketOption : byte {
        SNIFF_NONE = 0x00,
        SNIFF_RFM = 0x01,
        SNIFF_QSA = 0x02,
        SNIFF_BOTH = 0x03
    }
}
