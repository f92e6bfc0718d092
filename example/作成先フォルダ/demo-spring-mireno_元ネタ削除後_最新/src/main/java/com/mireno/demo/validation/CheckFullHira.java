package com.mireno.demo.validation;

import java.lang.annotation.*;

import jakarta.validation.*;
import jakarta.validation.constraints.Pattern;

@Pattern(regexp = "[\\u3040-\\u309F\\u30FC\\u3000]*")
@ReportAsSingleViolation
@Constraint(validatedBy = {})
@Target({ElementType.FIELD, ElementType.METHOD})
@Retention(RetentionPolicy.RUNTIME)
public @interface CheckFullHira {
	String message() default "全角ひらがなで入力してください。";
	Class<?>[] groups() default {};
	Class<? extends Payload>[] payload() default {};
}
