namespace FaultCodes
{
	// The device's 16-bit status words; 0x9000 means the command succeeded.
	internal enum FaultCode
	{
		Sw6581 = 0x6581,
		Sw6582 = 0x6582,
		Sw6583 = 0x6583,
		Sw6684 = 0x6684,
		Sw6686 = 0x6686,
		Sw6700 = 0x6700,
		Sw6701 = 0x6701,
		Sw6702 = 0x6702,
		Sw6982 = 0x6982,
		Sw6A86 = 0x6A86,
		Sw6C00 = 0x6C00,
		Sw6C01 = 0x6C01,
		Sw6C02 = 0x6C02,
		Sw6C0B = 0x6C0B,
		Sw6D00 = 0x6D00,
		Sw6E00 = 0x6E00,
		Sw6E10 = 0x6E10,
		Sw6E20 = 0x6E20,
		Sw6E30 = 0x6E30,
		Sw6E40 = 0x6E40,
		Sw6E50 = 0x6E50,
		Sw6E60 = 0x6E60,
		Sw6E70 = 0x6E70,
		Sw6F11 = 0x6F11,
		Sw7081 = 0x7081,
		Sw7801 = 0x7801,
		Sw7802 = 0x7802,
		Sw8010 = 0x8010,
		Sw8020 = 0x8020,
		Sw8030 = 0x8030,
		Sw9000 = 0x9000
	}
}
