package demo;

public class Blink {
    static int count;

    public static void main(String[] args) {
        while (true) {
            count++;
            Outer.blink();
        }
    }
}
