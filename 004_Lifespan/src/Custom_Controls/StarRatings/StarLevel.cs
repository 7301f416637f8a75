namespace Lifespan.Custom_Controls.StarRatings
{
    /// <summary>
    /// A rating of nought to five stars in half stars.
    /// </summary>
    public enum StarLevel
    {
        Zero,
        ZeroHalf,
        One,
        OneHalf,
        Two,
        TwoHalf,
        Three,
        ThreeHalf,
        Four,
        FourHalf,
        Five
    }
}
