/*
 * Stores the colors used to paint a card, one set per card state. CardItemSkin holds ten
 * independent Color values for the borders, shadow, background, corners and header. CardSkin
 * bundles four of those sets, for the normal, selected and two hover states. Neither class
 * validates or derives anything; the code that draws the cards reads these values.
 */
using System.Drawing;

/// <summary>
/// Each color starts as the default Color value, Color.Empty, until a caller assigns one.
/// </summary>
public class CardItemSkin {
    private Color _borderColor1;
    private Color _borderColor2;
    private Color _shadowColor;
    private Color _backgroundColor1;
    private Color _backgroundColor2;
    private Color _leftTopCorner;
    private Color _rightBottomCorner;
    /// <summary>
    /// One color serves both the bottom-left and top-right corners, while the other two corners
    /// each have their own property.
    /// </summary>
    private Color _leftBottomAndRightTopCorner;
    private Color _headerColor1;
    private Color _headerColor2;
    public Color BorderColor1 {
        get {
            return _borderColor1;
        }
        set {
            _borderColor1 = value;
        }
    }
    public Color BorderColor2 {
        get {
            return _borderColor2;
        }
        set {
            _borderColor2 = value;
        }
    }
    public Color ShadowColor {
        get {
            return _shadowColor;
        }
        set {
            _shadowColor = value;
        }
    }
    public Color BackgroundColor1 {
        get {
            return _backgroundColor1;
        }
        set {
            _backgroundColor1 = value;
        }
    }
    public Color BackgroundColor2 {
        get {
            return _backgroundColor2;
        }
        set {
            _backgroundColor2 = value;
        }
    }
    public Color LeftTopCorner {
        get {
            return _leftTopCorner;
        }
        set {
            _leftTopCorner = value;
        }
    }
    public Color RightBottomCorner {
        get {
            return _rightBottomCorner;
        }
        set {
            _rightBottomCorner = value;
        }
    }
    public Color LeftBottomAndRightTopCorner {
        get {
            return _leftBottomAndRightTopCorner;
        }
        set {
            _leftBottomAndRightTopCorner = value;
        }
    }
    public Color HeaderColor1 {
        get {
            return _headerColor1;
        }
        set {
            _headerColor1 = value;
        }
    }
    public Color HeaderColor2 {
        get {
            return _headerColor2;
        }
        set {
            _headerColor2 = value;
        }
    }
}


/// <summary>
/// Each state set is a separate CardItemSkin instance, so changing a color in Normal leaves
/// Selected and both hover sets unchanged.
/// </summary>
public class CardSkin {
    public CardItemSkin Normal {
        get {
            return _normal;
        }
        set {
            _normal = value;
        }
    }
    public CardItemSkin Selected {
        get {
            return _selected;
        }
        set {
            _selected = value;
        }
    }
    public CardItemSkin HoverNormal
{
        get {
            return _hoverNormal;
        }
        set {
            _hoverNormal = value;
        }
    }
    public CardItemSkin HoverSelected {
        get {
            return _hoverSelected;
        }
        set {
            _hoverSelected = value;
        }
    }
    /// <summary>
    /// All four sets are created when a CardSkin is constructed, so a new instance can be read
    /// without null checks. The setters can still replace a set with another instance or with null.
    /// </summary>
    public CardItemSkin _normal = new CardItemSkin();
    private CardItemSkin _selected = new CardItemSkin();
    private CardItemSkin _hoverNormal = new CardItemSkin();
    private CardItemSkin _hoverSelected = new CardItemSkin();
}
