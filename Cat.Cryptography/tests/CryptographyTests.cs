/*
 * Unit tests pin down the cryptography helpers: AES text encryption and its error message,
 * one-time passwords of three types made from a secret and a minute counter, and the byte wrapper
 * beneath them. One test changes the process time zone and restores it afterwards.
 */
using System;
using System.Text;
using Cat.Cryptography;
using Xunit;

public class AesTests
{
    [Fact]
    public void EncryptedTextDecryptsWithThePasswordAndSaltItWasMadeWith()
    {
        string encrypted = AES.EncryptString("hello world", "secret", "saltsalt");
        // The tests read the error through a fresh instance, so they rely on it being shared
        // across instances; empty means success.
        Assert.Equal("", new AES().ErrorMsg);
        Assert.NotEqual("hello world", encrypted);
        Assert.Equal(encrypted, Convert.ToBase64String(Convert.FromBase64String(encrypted)));
        Assert.Equal("hello world", AES.DecryptString(encrypted, "secret", "saltsalt"));
        Assert.Equal("", new AES().ErrorMsg);
    }

    [Fact]
    public void FailuresGiveAnEmptyTextAndSayWhy()
    {
        // A four-character salt is expected to fail, while the eight-character one used elsewhere
        // succeeds.
        Assert.Equal("", AES.EncryptString("hello world", "secret", "salt"));
        Assert.NotEqual("", new AES().ErrorMsg);

        string encrypted = AES.EncryptString("hello world", "secret", "saltsalt");
        Assert.Equal("", AES.DecryptString(encrypted, "wrong", "saltsalt"));
        Assert.NotEqual("", new AES().ErrorMsg);

        Assert.Equal("", AES.DecryptString("not base64!", "secret", "saltsalt"));
        Assert.NotEqual("", new AES().ErrorMsg);
    }
}

public class OtpTests
{
    static readonly SecretData Rfc4226Secret = new SecretData("12345678901234567890");

    [Fact]
    public void EachPasswordTypeGivesItsPassword()
    {
        // RFC 4226, appendix D: HOTP of counter 0 and 1.
        Assert.Equal("755224", Rfc4226Secret.CreateOtp(new byte[8], 3, 2).GetSpecialNumericValue(6));
        // The counter goes in as eight big-endian bytes, so counter 1 is seven zero bytes followed
        // by 1.
        Assert.Equal("287082", Rfc4226Secret.CreateOtp(new byte[] { 0, 0, 0, 0, 0, 0, 0, 1 }, 3, 2).GetSpecialNumericValue(6));
        // Fixed: the secret itself.
        Assert.Equal("12345678901234567890", Rfc4226Secret.CreateOtp(3, 1).GetString());
        // SHA-1: the last bytes of SHA-1(minute counter + secret).
        Otp sha1 = Rfc4226Secret.CreateOtp(new byte[] { 1, 2, 3, 4 }, 3, 0);
        Assert.Equal(3, sha1.Length);
        byte[] hash = new System.Security.Cryptography.SHA1Managed().ComputeHash((new ByteClass(new byte[] { 1, 2, 3, 4 }) + Rfc4226Secret).Value);
        // SHA-1 gives 20 bytes, so a three-byte password is the segment starting at 20 - 3 = 17.
        Assert.Equal(new ByteClass(hash).GetSegment(17, 3), sha1.Value);
    }

    [Fact]
    public void TheMinuteCounterIsMinutesSince2000()
    {
        // Minute 12345 plus 59 seconds still falls in minute 12345, so seconds are dropped rather
        // than rounded.
        DateTime time = new DateTime(2000, 1, 1).AddMinutes(12345).AddSeconds(59);
        Assert.Equal(Rfc4226Secret.CreateOtp(12345, 3, 0), Rfc4226Secret.CreateOtp(time, 3, 0));
        Assert.NotEqual(Rfc4226Secret.CreateOtp(12346, 3, 0), Rfc4226Secret.CreateOtp(time, 3, 0));
        // HMAC types take the counter big-endian in an eight-byte field.
        Assert.Equal(Rfc4226Secret.CreateOtp(new byte[] { 0, 0, 0x30, 0x39, 0, 0, 0, 0 }, 3, 2), Rfc4226Secret.CreateOtp(12345, 3, 2));
        // The current password counts UTC minutes, also on a machine whose clock is nine hours ahead.
        string zone = Environment.GetEnvironmentVariable("TZ");
        Environment.SetEnvironmentVariable("TZ", "Asia/Tokyo");
        TimeZoneInfo.ClearCachedData();
        try
        {
            // The minute may roll over between this clock read and the one inside CreateOtp, so
            // either minute is accepted.
            DateTime utc = DateTime.UtcNow;
            Assert.Contains(Rfc4226Secret.CreateOtp(3, 2), new[] { Rfc4226Secret.CreateOtp(utc, 3, 2), Rfc4226Secret.CreateOtp(utc.AddMinutes(1), 3, 2) });
        }
        finally
        {
            // Runs even if an assertion fails; a null zone removes TZ again.
            Environment.SetEnvironmentVariable("TZ", zone);
            TimeZoneInfo.ClearCachedData();
        }
    }

    [Fact]
    public void NumericValuesArePaddedToTheirDigits()
    {
        // Twenty zero bytes give the number 0, which must still come out as six or eight digits.
        Assert.Equal("000000", new Otp(new byte[20]).GetSpecialNumericValue(6));
        Assert.Equal("00000000", new Otp(new byte[20]).GetSpecialNumericValue(8));
    }
}

public class ByteClassTests
{
    [Fact]
    public void ConvertsAndCutsItsBytes()
    {
        ByteClass bytes = new ByteClass(Encoding.UTF8.GetBytes("AZ!"));
        Assert.Equal("415A21", bytes.HexString());
        Assert.Equal("AZ!", bytes.GetString());
        // GetSegment takes a start index and a length: index 1 for 2 bytes gives the last two.
        Assert.Equal(new byte[] { 0x5A, 0x21 }, bytes.GetSegment(1, 2));
    }

    [Fact]
    public void EqualsComparesTheBytesAndPlusJoinsThem()
    {
        ByteClass ab = new ByteClass(new byte[] { 1, 2 });
        // Equality compares only the bytes, so an Otp equals a ByteClass holding the same ones.
        Assert.True(ab.Equals(new Otp(new byte[] { 1, 2 })));
        Assert.False(ab.Equals(new ByteClass(new byte[] { 1, 3 })));
        Assert.False(ab.Equals(new ByteClass(new byte[] { 1, 2, 3 })));
        Assert.False(ab.Equals(null));
        Assert.Equal(new ByteClass(new byte[] { 1, 2, 3 }), ab + new ByteClass(new byte[] { 3 }));
        Assert.Equal(ab, ab + new ByteClass(new byte[0]));
    }

    [Fact]
    public void ItsValueIsACopy()
    {
        byte[] value = { 1, 2 };
        ByteClass bytes = new ByteClass(value);
        // Both the array passed in and the returned Value must be copies, or these writes would
        // reach the stored bytes.
        value[0] = 9;
        bytes.Value[1] = 9;
        Assert.Equal(new byte[] { 1, 2 }, bytes.Value);
    }
}
