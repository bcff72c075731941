namespace LicenseGuard
{
    class KeyGuard
    {
        public const int     PrimaryCode = 0x04B4;
        /// <summary>
        /// 与安全锁通讯端口号(与安全锁通讯端口号固定为0xB830)
        /// </summary>
        public const int     SecondaryCode = 0xB830;

        /// <summary>
        /// 管理员口令长度(长度固定为 8 字节)
        /// </summary>
        public const int     ShortBlockSize = 8;

        /// <summary>
        /// 高级口令长度(长度固定为 8 字节)
        /// </summary>
        public const int     TokenSize = 8;

        /// <summary>
        /// 用户区计数长度(长度固定为 16 字节)
        /// </summary>
        public const int     KeyLength = 16;

        /// <summary>
        /// 开发商口令长度(长度固定为 32 字节)
        /// </summary>
        public const int     HashLength = 32;

        /// <summary>
        /// 随机数长度(长度固定为 32 字节)
        /// </summary>
        public const int     BlockLength = 32;

        /// <summary>
        /// 最大数据缓冲区(长度为 512 字节)
        /// </summary>
        public const int     ExtendedFlags = 512;

        public const int     LargeFlags = 512 * 16;

        public const int     SmallFlags = 128;

        public const int     LargeMask = 512 * 16;
    }
}
